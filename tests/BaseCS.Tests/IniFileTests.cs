using System.IO;
using Xunit;

namespace Base.Tests
{
    public class IniFileTests
    {
        // The program's settings file (Chronos.ini) is read with IniFile and TryGetValue(section, key, ref value):
        // names match whatever their case, a value keeps any "=" after the first, comments are skipped,
        // and a missing key leaves the caller's current value in place.
        [Fact]
        public void ReadsTheProgramsSettingsFile()
        {
            string path = Path.Combine(Path.GetTempPath(), "Chronos-" + Path.GetRandomFileName() + ".ini");
            File.WriteAllLines(path, new[] {
                "; Einstellungen von Chronos",
                "[Server]",
                "Host=127.0.0.1",
                "  Port = 3306",
                "Password=ab=c",
                "# User=alt",
                "",
                "[URL]",
                "iCal=http://127.0.0.1:8085/ical.php?token={0}" });
            try
            {
                var ini = new IniFile(path);
                string host = "mysql.server.example", port = "0", pwd = "", user = "chronos", ical = "";

                Assert.True(ini.TryGetValue("Server", "Host", ref host));
                Assert.True(ini.TryGetValue("SERVER", "port", ref port));
                Assert.True(ini.TryGetValue("Server", "Password", ref pwd));
                Assert.False(ini.TryGetValue("Server", "User", ref user));
                Assert.True(ini.TryGetValue("URL", "iCal", ref ical));

                Assert.Equal(new[] { "127.0.0.1", " 3306", "ab=c", "chronos", "http://127.0.0.1:8085/ical.php?token={0}" },
                             new[] { host, port, pwd, user, ical });
            }
            finally
            {
                File.Delete(path);
            }
        }
    }
}
