using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Base.Extensions;

namespace Base
{
    public class FTP
    {
        /// <summary>
        /// Holds the user in the form the getter passes through Crypt(true); the setter stores
        /// Crypt(false) of its input, but the constructor stores its argument unchanged.
        /// </summary>
        private string prv_FtpUser;
        /// <summary>
        /// Same storage rule as prv_FtpUser: the getter applies Crypt(true), the setter
        /// Crypt(false), and the constructor stores its argument as given.
        /// </summary>
        private string prv_FtpPassword;
        private string prv_FtpHost;
        private WebClient _wc;
        /// <summary>
        /// Start time of the current DownloadFileV2 call; the progress handler shows the dialog
        /// only after 250 ms have passed since this moment.
        /// </summary>
        private DateTime dDownloadStart;
        private frmFtpProgress Progress_Dialog;
        /// <summary>
        /// Ensures Progress_Dialog.Show is called only once per DownloadFileV2 call; it is reset to
        /// false before the wait loop starts.
        /// </summary>
        private bool bProgress_DialogIsShown;
        /// <summary>
        /// Set to true by DownloadFileV2 and to false by wc_DownloadFileCompleted; the wait loop in
        /// DownloadFileV2 spins while it is true.
        /// </summary>
        private bool prv_IsDownloading;
        /// <summary>
        /// The last async download's failure: the WebClient error, an OperationCanceledException
        /// when cancelled, otherwise null. It is cleared before each DownloadFileV2 start.
        /// </summary>
        private Exception prv_DownloadError;

        /// <summary>
        /// Probes reachability by opening a real TCP connection. Only a SocketException is turned
        /// into a warning message and false; other exceptions, such as an invalid argument, reach
        /// the caller.
        /// </summary>
        public static bool CheckPortOpen(string IP, int Port)
        {
            TcpClient Client = new TcpClient();

            try
            {
                Client.Connect(IP, Port);
                return true;
            }
            catch (SocketException ex)
            {
                ShowMessage.ShowMessage.Information("Verbindungsüberprüfung zu " + IP + ":" + Conversions.ToString(Port) + " fehlgeschlagen. Möglicherweise wird die Verbindung oder der Port von der Firewall blockiert. ", MessageImage.Exclamation);
                return false;
            }
            finally
            {
                // Runs on success and on failure, so the socket is released even after returning
                // true from inside the try.
                Client.Close();
                Client = null;
            }
        }

        /// <summary>
        /// Set/Get FTP username, ftpUser passwort is en- or decrypted with xor and base64
        /// </summary>
        /// <value>String - The FTP user.</value>
        public string FtpUser
        {
            get
            {
                return prv_FtpUser.Crypt(true);
            }
            set
            {
                prv_FtpUser = value.Crypt(false);
            }
        }

        /// <summary>
        /// Set/Get FTP password, FTP passwort is en- or decrypted with xor and base64
        /// </summary>
        /// <value>String - The password.</value>
        public string FtpPassword
        {
            get
            {
                return prv_FtpPassword.Crypt(true);
            }
            set
            {
                prv_FtpPassword = value.Crypt( false );
            }
        }

        /// <summary>
        /// Set/Get FTP HostURL
        /// </summary>
        /// <value>String - the HostURL.</value>
        public string HostURL
        {
            get
            {
                return prv_FtpHost;
            }
            set
            {
                prv_FtpHost = value;
            }
        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="ftpUser"></param>
        /// <param name="ftpPassword"></param>
        /// <param name="ftpHost"></param>
        /// <remarks></remarks>
        public FTP(string ftpUser, string ftpPassword, string ftpHost)
        {
            // Assigns through the wc property, not _wc, so the completion and progress handlers
            // get attached to the new client.
            wc = new WebClient();
            prv_IsDownloading = false;

            // These fields are set directly, bypassing the FtpUser and FtpPassword setters, so the
            // arguments are expected in the already stored form that the getters decode with
            // Crypt(true).
            prv_FtpUser = ftpUser;
            prv_FtpPassword = ftpPassword;
            prv_FtpHost = ftpHost;
            Email.SetCallBack();
        }

        /// <summary>
        /// Upload the give file to the path
        /// </summary>
        /// <param name="_FileName">
        /// File to Upload
        /// </param>
        /// <param name="_UploadPath">
        /// Path not including the file name, e.g. public_html/filetoupload.html this will upload filetupload.html to public_html folder
        /// </param>
        /// <remarks></remarks>
        public void UploadFile(string _FileName, string _UploadPath)
        {
            var fileInf = new FileInfo(_FileName);

            FtpWebRequest reqFTP;

            // Replace doubled slashes ("//") with single slashes ("/")
            reqFTP = (FtpWebRequest)WebRequest.Create(new Uri("ftp://" + Strings.Replace(HostURL + "/" + _UploadPath, "//", "/", 1, -1, CompareMethod.Binary)));
            // The getters return the decoded values, so the server receives the credentials as
            // Crypt(true) produces them.
            reqFTP.Credentials = new NetworkCredential(FtpUser, FtpPassword);
            reqFTP.KeepAlive = false;
            reqFTP.Timeout = 20000;
            reqFTP.Method = WebRequestMethods.Ftp.UploadFile;
            reqFTP.UseBinary = true;
            // The announced length comes from the local file, so the file must exist before the
            // request is sent; FileInfo.Length throws otherwise.
            reqFTP.ContentLength = fileInf.Length;
            int buffLength = 8192;
            var buff = new byte[buffLength];
            int contentLen;
            Stream strm;
            FileStream fs = fileInf.OpenRead();

            try
            {
                strm = reqFTP.GetRequestStream();
                // Copies in 8192-byte chunks until Read returns 0. A 20000-byte file takes three
                // writes: 8192, 8192 and 3616 bytes.
                contentLen = fs.Read(buff, 0, buffLength);
                while ((contentLen != 0))
                {
                    strm.Write(buff, 0, contentLen);
                    contentLen = fs.Read(buff, 0, buffLength);
                }
                strm.Close();
                strm.Dispose();
                fs.Close();
                fs.Dispose();
            }
            catch (Exception ex)
            {
                // Failures while opening the request stream or copying are reported in a message
                // box, not thrown, so the caller cannot tell that the upload failed.
                ShowMessage.ShowMessage.Exception(ex, "Fehler beim Hochladen.");
            }
        }

        /// <summary>
        /// Download a File
        /// </summary>
        /// <param name="source">File on the FTP-Server</param>
        /// <param name="destination">Downloadpath of the file including file name </param>
        /// <remarks>Uses the GetFileSize method to find the total size of the file to be downloaded so it can and display download progress</remarks>
        public void DownloadFile(string _FTPSourceFileName, string _DownloadPath)
        {
            // Two round trips are made: first SIZE to learn the length for the progress dialog,
            // then RETR for the content, each with its own request object.
            int fileSize = -1;
            FtpWebResponse ftpwebresponse = null;

            string strUri  = "ftp://" + Strings.Replace(HostURL + "/" + _FTPSourceFileName, "//", "/", 1, -1, CompareMethod.Binary);

            // GET THE FILE SIZE
            FtpWebRequest ftprequestsize = (FtpWebRequest)WebRequest.Create(strUri);

            ftprequestsize.Timeout = 5000;

            ftprequestsize.UseBinary = true;
            ftprequestsize.Credentials = new NetworkCredential(FtpUser, FtpPassword);
            ftprequestsize.Method = WebRequestMethods.Ftp.GetFileSize;
            ftpwebresponse = (FtpWebResponse)ftprequestsize.GetResponse();
            var filesize = ftpwebresponse.ContentLength;
            // The dialog's size field is an int, so files over int.MaxValue bytes report
            // int.MaxValue as their size.
            fileSize = (int)Math.Min(int.MaxValue, filesize);

            FtpWebRequest ftpfilereq = (FtpWebRequest)WebRequest.Create(strUri);

            ftpfilereq.Timeout = 5000;

            ftpfilereq.Credentials = new NetworkCredential(FtpUser, FtpPassword);
            ftpfilereq.Method = WebRequestMethods.Ftp.DownloadFile;
            ftpwebresponse = (FtpWebResponse)ftpfilereq.GetResponse();

            Stream responsestream = ftpwebresponse.GetResponseStream();       // GET INPUT STREAM ON REMOTE FILEVIA RETR METHOD
            // GET OUTPUT STREAM ON LOCAL FILE CREATING A NEW FILE
            if(!Directory.Exists(Path.GetDirectoryName(_DownloadPath)))
            {
                Directory.CreateDirectory(Path.GetDirectoryName(_DownloadPath));
            }
            using (var outputfilestream = new FileStream(_DownloadPath, FileMode.Create, FileAccess.ReadWrite))
            {
                using (var br = new BinaryWriter(outputfilestream))
                {
                    // The whole download is buffered by ReadStream and written in one call, so
                    // memory use equals the file size.
                    br.Write(ReadStream(responsestream, fileSize, Path.GetFileName(_FTPSourceFileName)));
                    br.Close();
                }
            }

            ftpwebresponse.Close();
        }

        /// <summary>
        /// Reads receiveStream to its end into a MemoryStream and returns the bytes. Its progress
        /// dialog appears only when the transfer outlasts 250 ms, so short downloads show no
        /// window.
        /// </summary>
        private byte[] ReadStream(Stream receiveStream, int intFileSize, string strFilename)
        {
            DateTime StartTime = DateAndTime.Now;
            var IsAlive = false;
            var InformationDialog = new frmFtpProgress();
            InformationDialog._FileSize = intFileSize;
            InformationDialog._Filename = strFilename;
            var Buffer = new byte[8193];

            // Ohne ein Byte-Array zu verwenden, und im ersten Schritt
            // diese Daten in einen MemoryStream zu übertragen, lief der
            // Download von größeren Dateien nicht durch.

            using (var ms = new MemoryStream())
            {
                int numBytesRead;
                while (true)
                {
                    numBytesRead = receiveStream.Read(Buffer, 0, Buffer.Length);

                    // True once more than 250 ms have passed since StartTime. From then on every
                    // chunk calls Show and DoEvents, which keeps the dialog painted while this
                    // method blocks the UI thread.
                    if (DateTime.Compare(StartTime, DateAndTime.Now.AddMilliseconds(-250d)) < 0)
                    {
                        InformationDialog.Show();
                        IsAlive = true;
                        Application.DoEvents();
                    }

                    // Read returns 0 only at the end of the stream. The dialog is closed only if
                    // it was shown, because IsAlive is set only alongside Show.
                    if ( numBytesRead <= 0 )
                    {
                        // Korrektur - Erst die neue Datei schreiben, dann das Form schließen, sonst kommt der weiter und schließt sich selber
                        if ( IsAlive )
                        {
                            InformationDialog.Close();
                            InformationDialog.Dispose();
                        }
                        // Bei mir schließt das Fenster manchmal erst, wenn man den Mauszeiger bewegt.
                        // Vermutlich muß dem Programm da übergangsweise die Kontrolle entzogen werden.
                        // Deshalb habe ich diese Korrektur eingebaut.

                        
                        break;
                    }
                    ms.Write ( Buffer , 0 , numBytesRead );
                    // Reports the cumulative byte count, not the chunk size, so the dialog can
                    // compare it with _FileSize.
                    InformationDialog._DownloadedLength = ms.Length.ToInt32();
                }
                return ms.ToArray();
            }
        }

        /// <summary>
        /// Rename or move the file
        /// </summary>
        /// <param name="OldNameWithPath">
        /// The file to rename
        /// </param>
        /// <param name="NewNameWithoutPath">
        /// Name of the file after renaming
        /// </param>
        /// <remarks></remarks>
        public bool Rename(string OldNameWithPath, string NewNameWithoutPath)
        {
            // Returns true whenever GetResponse succeeds; any server or network failure comes out
            // as an exception, so the method never returns false.
            bool result = false;
            FtpWebRequest ftpReq;

            ftpReq = (FtpWebRequest)WebRequest.Create(new Uri("ftp://" + Strings.Replace(HostURL + "/" + OldNameWithPath, "//", "/", 1, -1, CompareMethod.Binary)));
            ftpReq.Credentials = new NetworkCredential(FtpUser, FtpPassword);
            ftpReq.KeepAlive = false;
            ftpReq.Timeout = 5000;
            ftpReq.Method = WebRequestMethods.Ftp.Rename;
            ftpReq.UseBinary = true;

            // RenameTo is sent as given and not combined with HostURL. Its doc comment names it a
            // bare file name, which the server resolves on its own.
            ftpReq.RenameTo = NewNameWithoutPath;

            ((FtpWebResponse)ftpReq.GetResponse()).Close();

            result = true;
            return result;
        }

        /// <summary>
        /// Removes a file
        /// </summary>
        /// <param name="source"></param>
        /// <remarks>Occasionally not working and I haven't figured out why</remarks>
        public void DeleteFile(string NameWithPath)
        {
            // Builds the URI into a local variable so the error message can show the exact address
            // that was requested.
            var uri = "";
            uri = "ftp://" + Strings.Replace(HostURL + "/" + NameWithPath, "//", "/", 1, -1, CompareMethod.Binary);

            FtpWebRequest ftpReq;
            ftpReq = (FtpWebRequest)WebRequest.Create(new Uri(uri));
            ftpReq.Credentials = new NetworkCredential(FtpUser, FtpPassword);
            ftpReq.KeepAlive = false;
            ftpReq.Timeout = 5000;
            ftpReq.Method = WebRequestMethods.Ftp.DeleteFile;
            ftpReq.UseBinary = true;

            try
            {
                ((FtpWebResponse)ftpReq.GetResponse()).Close();
            }
            catch (Exception ex)
            {
                // Errors are shown to the user and swallowed; the caller gets no sign that the
                // delete failed.
                ShowMessage.ShowMessage.Exception(ex, string.Format("Fehler beim Löschen der Datei '{0}'.", uri));
            }
        }

        /// <summary>
        /// Check if a file exists on the FTP server
        /// </summary>
        /// <param name="source">the file to check including path</param>
        /// <returns>true or false</returns>
        public bool FileExists(string NameWithPath)
        {
            // Uses SIZE as the probe: the server answering with a size means the file exists.
            FtpWebRequest reqFTP;

            reqFTP = (FtpWebRequest)WebRequest.Create(new Uri("ftp://" + Strings.Replace(HostURL+"/"+NameWithPath, "//", "/", 1, -1, CompareMethod.Binary)));
            reqFTP.Credentials = new NetworkCredential(FtpUser, FtpPassword);
            reqFTP.KeepAlive = false;
            reqFTP.Timeout = 5000;
            reqFTP.Method = WebRequestMethods.Ftp.GetFileSize;
            reqFTP.UseBinary = true;

            try
            {
                (reqFTP.GetResponse()).Close();
                return true;
            }
            catch (WebException ex)
            {
                try
                {
                    // Status 550 (ActionNotTakenFileUnavailable) is read as "file not found" and
                    // gives false. Any other WebException is thrown again, and the sibling catch
                    // below does not catch it, so it reaches the caller.
                    if ( ex.Response != null && ((FtpWebResponse)ex.Response).StatusCode == FtpStatusCode.ActionNotTakenFileUnavailable )
                        return false;
                    else
                        throw ex;
                }
                catch ( Exception ExTest )
                {
                    throw ExTest;
                }
            }
            catch (Exception ex)
            {
                // Only non-Web exceptions end up here; they are shown as a message and the method
                // falls through to false.
                ShowMessage.ShowMessage.Exception(ex, "Fehler beim Prüfen ob Datei existiert.");
            }
            return false;
        }

        /// <summary>
        /// Returns a list of directories and files in the on the FTP server, e.g. GetDirectoriesAndFilesList("public_html/")
        /// </summary>
        /// <param name="source">Directory on server</param>
        /// <returns>List of strings</returns>
        public List<string> GetDirectoriesAndFilesList(string RemoteDirectory)
        {
            var result = new List<string>();

            FtpWebRequest ftpReq;

            ftpReq= (FtpWebRequest)WebRequest.Create(new Uri("ftp://" + Strings.Replace(HostURL + "/" + RemoteDirectory, "//", "/", 1, -1, CompareMethod.Binary)));
            ftpReq.Credentials = new NetworkCredential(FtpUser, FtpPassword);
            ftpReq.KeepAlive = false;
            ftpReq.Timeout = 5000;
            ftpReq.UseBinary = true;
            // ListDirectory sends NLST, which returns one bare name per line with no size or date
            // details.
            ftpReq.Method = WebRequestMethods.Ftp.ListDirectory;


            FtpWebResponse response = (FtpWebResponse)ftpReq.GetResponse();
            Stream responseStream = response.GetResponseStream();
            using (var streamReader = new StreamReader(responseStream))
            {
                //list of directories and files returned
                while (streamReader.Peek() != -1)
                {
                     // Reads until Peek reports the end, so an empty directory yields an empty
                     // list, not an exception.
                     result.Add(streamReader.ReadLine());
                }
            }

            response.Close();
            return result;
        }

        /// <summary>
        /// Wraps _wc so that replacing the client moves the event subscriptions: handlers are
        /// detached from the old instance and attached to the new one.
        /// </summary>
        private WebClient wc 
        { 
            get 
            {
                    return _wc;
            } 
            // Synchronized locks on this instance, so two assignments cannot interleave their
            // detach and attach steps.
            [MethodImpl(MethodImplOptions.Synchronized)]
            set 
            {
                    AsyncCompletedEventHandler wc_DownloadFileCompletedHandler = new AsyncCompletedEventHandler(wc_DownloadFileCompleted);
                    DownloadProgressChangedEventHandler wc_DownloadProgressChangedHandler = new DownloadProgressChangedEventHandler(wc_DownloadProgressChanged);
                    WebClient f = _wc;
                    if ( f != null )
                    {
                        // Removal works with freshly created delegates because delegates compare
                        // equal when target and method match.
                        f.DownloadFileCompleted -= wc_DownloadFileCompletedHandler;
                        f.DownloadProgressChanged -= wc_DownloadProgressChangedHandler;
                    }
                    _wc = value;
                    f = _wc;
                    if ( f != null )
                    {
                        f.DownloadFileCompleted += wc_DownloadFileCompletedHandler;
                        f.DownloadProgressChanged += wc_DownloadProgressChangedHandler;
                    }
            }
        }

        public bool IsDownloading { get { return prv_IsDownloading; } }

        /// <summary>
        /// Blocks the caller until the asynchronous download ends, while DoEvents keeps the window
        /// responsive. Failures of the transfer itself come out as a WebException wrapping the
        /// stored error.
        /// </summary>
        public void DownloadFileV2 ( string File_Source , string File_Destination )
        {
            string FTPFile_Source = "ftp://" + Strings.Replace(HostURL + "/" + File_Source, "//", "/", 1, -1, CompareMethod.Binary);

            wc.Credentials = new NetworkCredential( FtpUser, FtpPassword );

            try
            {
                prv_DownloadError = null;
                wc.DownloadFileAsync ( new Uri ( FTPFile_Source ) , File_Destination );
            }
            catch ( Exception ex )
            {
                // Only errors thrown synchronously while starting the download are caught here;
                // they are shown and the method returns without waiting.
                ShowMessage.ShowMessage.Exception ( ex , "Fehler beim Download der Datei '" + Path.GetFileName ( File_Source ) );
                return;
            }

            dDownloadStart = DateAndTime.Now;
            Progress_Dialog = new frmFtpProgress ();

            // A separate SIZE request provides the dialog's total length while the WebClient
            // download already runs.
            FtpWebRequest ftprequestsize = (FtpWebRequest)WebRequest.Create ( FTPFile_Source );
            ftprequestsize.Credentials = new NetworkCredential ( FtpUser , FtpPassword );
            ftprequestsize.Method = WebRequestMethods.Ftp.GetFileSize;
            var ftpwebresponse = (FtpWebResponse)ftprequestsize.GetResponse();
            Progress_Dialog._FileSize = ftpwebresponse.ContentLength.ToInt32 ();
            ftpwebresponse.Close ();

            Progress_Dialog._Filename = Path.GetFileName ( File_Source );

            // Set only after the size query, so the wait loop below starts with the flag true and
            // ends when the completion handler clears it.
            prv_IsDownloading = true;
            bProgress_DialogIsShown = false;

            // Sleeps 25 ms per turn and pumps messages so the WebClient's completion and progress
            // events can run on this thread and end the loop.
            while ( IsDownloading )
            {
                System.Threading.Thread.Sleep ( 25 );
                Application.DoEvents ();
            }

            if ( prv_DownloadError != null )
            {
                throw new WebException ( "Fehler beim Download der Datei '" + Path.GetFileName ( File_Source ) + "'" , prv_DownloadError );
            }
        }

        private void wc_DownloadFileCompleted(object sender, AsyncCompletedEventArgs e)
        {
            // Error takes precedence; a cancellation without an error becomes an
            // OperationCanceledException; otherwise null marks success. The error is stored before
            // the flag is cleared, so the waiting loop sees it as soon as it exits.
            prv_DownloadError = e.Error ?? ( e.Cancelled ? new OperationCanceledException () : null );
            prv_IsDownloading = false;
        }

        private void wc_DownloadProgressChanged(object sender, DownloadProgressChangedEventArgs e)
        {
            if ( !bProgress_DialogIsShown )
            {
                // Same 250 ms threshold as ReadStream: the dialog appears only for downloads still
                // running a quarter second after the start.
                if ( DateTime.Compare( dDownloadStart , DateAndTime.Now.AddMilliseconds ( -250d ) ) < 0 )
                {
                    Progress_Dialog.Show ();
                    bProgress_DialogIsShown = true;
                }
            }
            if ( bProgress_DialogIsShown )
            {
                // BytesReceived is a long; it is clamped to int.MaxValue to fit the dialog's int
                // field.
                Progress_Dialog._DownloadedLength = (int)Math.Min(int.MaxValue, e.BytesReceived);
            }
        }

        public bool CheckPortOpen(int Port)
        {
            // Passes HostURL as the address, so the probe targets the same host as the FTP
            // requests; HostURL must be a bare host name or IP for the connect to succeed.
            return CheckPortOpen(HostURL, Port);
        }
    }
}
