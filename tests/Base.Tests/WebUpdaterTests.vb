Imports System.IO
Imports Base.Updater
Imports Xunit

''' <summary>
''' The update check behind Info › Versionsinfo and the login, and the installer download, against
''' the update stand-in (stubs/servers/standins.py) and, for the FTP route the server's reply can
''' name, its FTP stand-in.
''' </summary>
Public Class WebUpdaterTests

    ''' <summary>
    ''' Newer raises Current's minor by one and zeroes build and revision, so it compares above
    ''' Current whatever Current's build is; the tests use it as the offered release and sometimes
    ''' as the minimum.
    ''' </summary>
    Private Shared ReadOnly Current As Version = Updater.Updater.CurrentVersion()
    Private Shared ReadOnly Newer As New Version(Current.Major, Current.Minor + 1, 0, 0)

    ''' <summary>
    ''' The reply lines are set on the server before the WebUpdater is built, so the updater reads
    ''' this reply and not the one from the previous Check on the same server.
    ''' </summary>
    Private Shared Function Check(server As StandIn, ParamArray release As String()) As WebUpdater
        server.SetRelease(release)
        Return New WebUpdater(1) With {.WebServiceURL = server.Url & "/getnewversion.php"}
    End Function

    <Fact>
    Public Sub ReadsAnOptionalAForcedAndATooOldAnswer()
        Using server As New StandIn("update")
            ' The changes value goes on over a second, indented line. The assert below expects the
            ' two lines joined by vbLf, the continuation's leading spaces trimmed, and '&', '<'
            ' and '>' kept as plain text.
            Dim optional_ = Check(server, "newversion=" & Newer.ToString, "minversion=" & Current.ToString, "updatemode=0",
                                  "changes=Version " & Newer.ToString, "  - Urlaub & Überstunden <neu>")
            Assert.Equal(UpdateState.OptionalUpdateAvailable, optional_.UpdateStatus)
            Assert.Equal((True, False), (optional_.UpdateAvailable, optional_.VersionExpired))
            Assert.Equal((Newer, Current), (optional_.UpdateVersion, optional_.MinVersion))
            Assert.Equal("Version " & Newer.ToString & vbLf & "- Urlaub & Überstunden <neu>", optional_.Changes)

            ' Here the minimum equals the offered release, which is above the running one, so the
            ' running version is expired and the update is forced; updatemode=2 is read as
            ' HardwareSupplier.
            Dim forced = Check(server, "newversion=" & Newer.ToString, "minversion=" & Newer.ToString, "updatemode=2")
            Assert.Equal(UpdateState.ForcedUpdateAvailable, forced.UpdateStatus)
            Assert.Equal((True, True), (forced.UpdateAvailable, forced.VersionExpired))
            Assert.Equal(WebUpdater.UpdateModes.HardwareSupplier, forced.UpdateMode)

            ' The offered version is the running one, and the minimum is above it: nothing to install.
            Dim tooOld = Check(server, "newversion=" & Current.ToString, "minversion=" & Newer.ToString)
            ' Nothing is available because the offered version equals Current, yet it is expired
            ' because the minimum lies above it.
            Assert.Equal(UpdateState.VersionToOld, tooOld.UpdateStatus)
            Assert.Equal((False, True), (tooOld.UpdateAvailable, tooOld.VersionExpired))
        End Using

        ' No server: the check fails quietly and lets the login go on.
        Dim none As New WebUpdater(1) With {.WebServiceURL = "http://127.0.0.1:9/getnewversion.php"}
        ' Nothing listens on this loopback port. The status reads UpdateCheckFailed with both
        ' flags False, so a failed check neither offers nor forces anything.
        Assert.Equal(UpdateState.UpdateCheckFailed, none.UpdateStatus)
        Assert.Equal((False, False), (none.UpdateAvailable, none.VersionExpired))
    End Sub

    ' By HTTP from <Host>/<application>/<installer>; by FTP when the reply names an FTP host and login.
    <Fact>
    Public Sub DownloadsTheOfferedInstallerByHttpAndByFtp()
        ' The installer name pads major and minor to two digits and build to four; for example,
        ' major 3, minor 5, build 0 gives Install_<Name>_03.05.0000.exe.
        Dim name = $"Install_{CurrentApplication.Name}_{Newer.Major:00}.{Newer.Minor:00}.{Newer.Build:0000}.exe"
        Dim local = Path.Combine(Path.GetTempPath(), "updates-" & Path.GetRandomFileName())
        ' The FTP StandIn accepts the same user and password that the second reply passes in owfur
        ' and owfpw.
        Using server As New StandIn("update"), ftp As New StandIn("ftp", extra:="--ftp-login chronos:geheim")
            ' For HTTP the file sits under installer/<lower-cased application name>, which matches
            ' Host being set to server.Url & "/installer" below.
            Directory.CreateDirectory(Path.Combine(server.Files, "installer", CurrentApplication.Name.ToLower))
            File.WriteAllText(Path.Combine(server.Files, "installer", CurrentApplication.Name.ToLower, name), "per HTTP")
            File.WriteAllText(Path.Combine(ftp.Files, name), "per FTP")

            Dim http = Check(server, "newversion=" & Newer.ToString, "minversion=" & Current.ToString)
            http.Host = server.Url & "/installer"
            http.LocalUpdatePath = local
            Assert.True(http.UpdateAvailable)
            Assert.Equal(DownloadResult.DownloadOK, http.DownloadUpdate())
            Assert.Equal("per HTTP", File.ReadAllText(Path.Combine(local, name)))

            ' owfh names the FTP server as host:port. Together with owfur and owfpw it sends the
            ' download to that server instead of Host.
            Dim byFtp = Check(server, "newversion=" & Newer.ToString, "minversion=" & Current.ToString,
                              "owfh=127.0.0.1:" & ftp.Port, "owfur=chronos", "owfpw=geheim")
            byFtp.Host = server.Url & "/installer"
            byFtp.LocalUpdatePath = local
            Assert.True(byFtp.UpdateAvailable)
            ' Only the FTP case calls CheckSetOverWrites before DownloadUpdate; the file then
            ' holds "per FTP", which shows that the owf* values were applied.
            byFtp.CheckSetOverWrites()
            Assert.Equal(DownloadResult.DownloadOK, byFtp.DownloadUpdate())
            ' Both downloads write the same file name into the same local folder, so this read
            ' sees the second download's content.
            Assert.Equal("per FTP", File.ReadAllText(Path.Combine(local, name)))
        End Using
        ' The temporary folder is removed with its contents, but only when every assert above has
        ' passed.
        Directory.Delete(local, True)
    End Sub
End Class
