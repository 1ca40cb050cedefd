/*
 * Checks Base.FTP against a Python FTP server that runs as a child process on a free loopback
 * port. Each test instance gets a fresh server, with a temporary directory as the server's file
 * root. The constructor creates the upload folder, starts the server and waits until it accepts
 * TCP connections. Dispose stops the process and removes both temporary directories. The test
 * checks each FTP operation on the server's disk and again through the FTP client.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Runtime.CompilerServices;
using System.Threading;
using Base.Extensions;
using Xunit;

namespace Base.Tests
{
    /// <summary>
    /// Base.FTP against the FTP stand-in (stubs/servers/standins.py --ftp, on the Debian package
    /// python3-pyftpdlib), started on a free port of 127.0.0.1 for each test with the login chronos / geheim.
    /// </summary>
    public class FtpTests : IDisposable
    {
        private readonly string root = Path.Combine(Path.GetTempPath(), "ftp-" + Path.GetRandomFileName());
        private readonly Process server;
        private readonly int port;

        public FtpTests()
        {
            var l = new TcpListener(IPAddress.Loopback, 0);
            // Binding to port 0 lets the OS pick a free port. The listener is stopped at once so
            // the server can bind that port itself.
            l.Start(); port = ((IPEndPoint)l.LocalEndpoint).Port; l.Stop();
            // The test uploads into "eingang", so that folder must exist under the server root
            // before the server starts.
            Directory.CreateDirectory(Path.Combine(root, "eingang"));
            server = Process.Start(new ProcessStartInfo(File.Exists("/usr/bin/python3") ? "/usr/bin/python3" : "python3",
                $"\"{Script()}\" --update 0 --sms 0 --smtp 0 --ftp {port} --ftp-login chronos:geheim --files \"{root}\" --out \"{root}.out\" --stdin")
                { UseShellExecute = false, RedirectStandardInput = true, RedirectStandardOutput = true, RedirectStandardError = true });
            // Both redirected pipes are read asynchronously so they keep draining while the server
            // runs.
            server.BeginOutputReadLine(); server.BeginErrorReadLine();
            // Polls up to 100 times at 100 ms intervals, about 10 seconds in all. It returns on
            // the first successful connect and stops early if the process has exited.
            for (int i = 0; i < 100 && !server.HasExited; i++)
            {
                try { using (var c = new TcpClient()) c.Connect(IPAddress.Loopback, port); return; }
                catch (SocketException) { Thread.Sleep(100); }
            }
            throw new InvalidOperationException("FTP-Stand-in startet nicht (python3-pyftpdlib installiert?)");
        }

        /// <summary>
        /// CallerFilePath supplies this source file's path at compile time, so the script is found
        /// relative to the test sources.
        /// </summary>
        private static string Script([CallerFilePath] string here = "") =>
            Path.GetFullPath(Path.Combine(Path.GetDirectoryName(here), "..", "..", "stubs", "servers", "standins.py"));

        public void Dispose()
        {
            if (!server.HasExited) server.Kill();
            // Waits for the killed server to exit before its file root is deleted.
            server.WaitForExit();
            Directory.Delete(root, true);
            // The ".out" directory exists only if a test created it.
            if (Directory.Exists(root + ".out")) Directory.Delete(root + ".out", true);
        }

        // The constructor takes user and password in the stored (Crypt) form, as the updater hands them on.
        [Fact]
        public void UploadsListsRenamesDownloadsAndDeletesAFile()
        {
            var ftp = new FTP("chronos".Crypt(), "geheim".Crypt(), "127.0.0.1:" + port);
            string local = Path.Combine(root + ".out", "bericht.txt"), back = Path.Combine(root + ".out", "zurueck", "bericht.txt");
            Directory.CreateDirectory(root + ".out");
            File.WriteAllText(local, "Monatsbericht März");

            ftp.UploadFile(local, "eingang/bericht.txt");
            // Reads the uploaded file directly from the server's root on disk.
            Assert.Equal("Monatsbericht März", File.ReadAllText(Path.Combine(root, "eingang", "bericht.txt")));
            Assert.True(ftp.FileExists("eingang/bericht.txt"));
            Assert.False(ftp.FileExists("eingang/fehlt.txt"));
            Assert.Equal(new[] { "bericht.txt" }, ftp.GetDirectoriesAndFilesList("eingang/").Select(Path.GetFileName));

            // The new name carries no folder, yet the next listing shows the file still in
            // "eingang".
            Assert.True(ftp.Rename("eingang/bericht.txt", "archiv.txt"));
            Assert.Equal(new[] { "archiv.txt" }, ftp.GetDirectoriesAndFilesList("eingang/").Select(Path.GetFileName));

            ftp.DownloadFile("eingang/archiv.txt", back);
            Assert.Equal("Monatsbericht März", File.ReadAllText(back));

            ftp.DeleteFile("eingang/archiv.txt");
            Assert.False(ftp.FileExists("eingang/archiv.txt"));
            Assert.Empty(Directory.GetFiles(Path.Combine(root, "eingang")));
        }
    }
}
