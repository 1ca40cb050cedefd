Imports System.ComponentModel
Imports System.Reflection
Imports System.Threading
Imports Base.Computer.Computer
Imports Base.Extensions
Imports Base.ShowMessage.ShowMessage
Imports Base.Web
Imports System.Xml.Linq
Imports System.Xml.Serialization
Imports System.Windows.Forms
Imports System.IO

Namespace Updater
''' <summary>
''' Asks an update web service which version is current, turns the XML reply into fields and an
''' UpdateState, then fetches the matching installer over HTTP or FTP and starts it. The expected
''' order is a status check (UpdateStatus or RefreshStatus), optionally CheckSetOverWrites, then
''' DownloadUpdate, then InstallUpdate, because the installer name depends on the version found by
''' the check.
''' </summary>
Public Class WebUpdater
	Implements iUpdater
	#Region " WebUpdater Specific Fields "
	''' <summary>
	''' Values come from the reply's updatemode element as an integer: Everyone is 0, RunAsAdmin 1,
	''' HardwareSupplier 2. DownloadUpdate refuses to run for the last two unless their condition
	''' holds.
	''' </summary>
	Public Enum UpdateModes
		<Description("Immer")> Everyone
		<Description("Nur als Admin gestartet")> RunAsAdmin
		<Description("Nur Hardwarebetreuer")> HardwareSupplier
		''' <summary>
		''' None shares the value 0 with Everyone, so both names mean the same unrestricted mode.
		''' </summary>
		None = Everyone
	End Enum
	#Region " Server-URL's "
		Private Const DEFAULT_UPDATE_URL = "https://updates.example/getnewversion.php" 'Bis 2019
	#End Region
		#Region " Private "
			''' <summary>
			''' Optional: Overwrite Web-Update url.
			''' </summary>
			Private prv_WebServiceURL As String
			''' <summary>
			''' Download target and cleanup folder; defaults to an "update" subfolder of the
			''' application's startup folder.
			''' </summary>
			Private prv_LocalUpdatePath As String = Path.Combine(Application.StartupPath, "update")
			Private prv_ApplicationNamePrefix As String	= "Install_"
			''' <summary>
			''' Together with the prefix it forms the installer file name; it is also sent to the
			''' server as appn and, lower-cased, used as a folder segment in HTTP downloads.
			''' </summary>
			Private prv_ApplicationName As String = CurrentApplication.Name()
			''' <summary>
			''' Starts as the running version (see InitializeClass), so until a reply with
			''' newversion arrives UpdateVersion equals the current version.
			''' </summary>
			Private prv_UpdateVersion As Version
			Private prv_Changes As String
			''' <summary>
			''' Stays Nothing until a reply carries a non-empty minversion; MinVersion checks for
			''' that before shortening.
			''' </summary>
			Private prv_MinVersion As Version
			Private prv_UpdateMode As UpdateModes
			''' <summary>
			''' Holds the Crypt form of the value set through FtpUser; the password field below
			''' works the same way.
			''' </summary>
			Private prv_FtpUser As String = String.Empty
			Private prv_FtpPassword As String = String.Empty
			Private prv_Host As String = String.Empty
			''' <summary>
			''' When True, a failed version request asks the user whether to retry and repeats until
			''' the user declines.
			''' </summary>
			Private prv_ShowRetryOnFailureDialog As Boolean
			''' <summary>
			''' When True, DownloadUpdate first prunes old files from LocalUpdatePath.
			''' </summary>
			Private prv_ClearUpdates As Boolean = True
			Private prv_UseCleanUpLog As Boolean = True
			Private prv_CleanUpLogName As String = "Cleanup.log"
			''' <summary>
			''' Used as a counter limit in CleanupUpdateDirectory; with 3, the two newest counted
			''' files are kept (see the worked example there).
			''' </summary>
			Private prv_MaxKeptUpdates As Integer = 3
			''' <summary>
			''' Each Is/Overwrite pair is filled only by DoWebRequest when the reply holds that
			''' element, and nothing resets a flag to False, so a value from an earlier check
			''' survives a later check that omits it.
			''' </summary>
			Private prv_IsOverwriteMySqlHost As Boolean
			Private prv_OverwriteMySqlHost As String
			Private prv_IsOverwriteMySqlPort As Boolean
			Private prv_OverwriteMySqlPort As Integer
			Private prv_IsOverwriteMySqlDatabase As Boolean
			Private prv_OverwriteMySqlDatabase As String
			Private prv_IsOverwriteMySqlUser As Boolean
			Private prv_OverwriteMySqlUser As String
			Private prv_IsOverwriteMySqlPwd As Boolean
			Private prv_OverwriteMySqlPwd As String
			Private prv_IsOverwriteFtpUser As Boolean
			Private prv_OverwriteFtpUser As String
			Private prv_IsOverwriteFtpPwd As Boolean
			Private prv_OverwriteFtpPwd As String
			Private prv_IsOverwriteFtpHost As Boolean
			Private prv_OverwriteFtpHost As String
			Private prv_IsOverwriteUpdateHost As Boolean
			Private prv_OverwriteUpdateHost As String
			''' <summary>
			''' Cached result of the last check; Unchecked makes the UpdateStatus getter run
			''' RefreshStatus.
			''' </summary>
			Private prv_UpdateStatus As UpdateState
		#End Region
		''' <summary> Override Web Update-Server</summary>
		Public Property WebServiceURL As String
			Get
				Return prv_WebServiceURL
			End Get
			Set(value As String)
				prv_WebServiceURL = value
			End Set
		End Property
		Public Property LocalUpdatePath As String
			Get
				Return prv_LocalUpdatePath
			End Get
			Set(value As String)
				prv_LocalUpdatePath = value
			End Set
		End Property
		Public Overloads Property ApplicationNamePrefix As String
			Get
				Return prv_ApplicationNamePrefix
			End Get
			Set(value As String)
				prv_ApplicationNamePrefix = value
			End Set
		End Property
		Public Overloads Property ApplicationName As String
			Get
				Return prv_ApplicationName
			End Get
			Set(value As String)
				prv_ApplicationName = value
			End Set
		End Property
		Public ReadOnly Property FullApplicationName As String
			Get
				' Major and Minor are padded to two digits, Build to four, Revision is left out:
				' prefix "Install_", name "App" and version 1.2.34 give
				' "Install_App_01.02.0034.exe".
				Return String.Format(Me.ApplicationNamePrefix & Me.ApplicationName & "_{0}.{1}.{2}.exe", UpdateVersion.Major.ToString.PadLeft(2, "0"c), UpdateVersion.Minor.ToString.PadLeft(2, "0"c), UpdateVersion.Build.ToString.PadLeft(4, "0"c))
			End Get
		End Property
		Public ReadOnly Property InstallerPath As String
			Get
				' Serves as both DownloadUpdate's target and InstallUpdate's source, so it changes
				' whenever a check changes UpdateVersion.
				Return Path.Combine(Me.LocalUpdatePath, Me.FullApplicationName)
			End Get
		End Property
		Public ReadOnly Property UpdateVersion As Version Implements iUpdater.UpdateVersion
			Get
				'If UseShortVersion then returns only Major.Minor.Build. Revsion will be ignored.
				If Updater.UseShortVersion Then
					Return New Version(prv_UpdateVersion.Major, prv_UpdateVersion.Minor, prv_UpdateVersion.Build)
				Else
					Return prv_UpdateVersion
				End If
			End Get
		End Property
		Public ReadOnly Property Changes As String
			Get
				Return prv_Changes
			End Get
		End Property
		Public ReadOnly Property MinVersion As Version
			Get
				'If UseShortVersion then returns only Major.Minor.Build. Revsion will be ignored.
				If Updater.UseShortVersion AndAlso prv_MinVersion IsNot Nothing Then
					Return New Version(prv_MinVersion.Major, prv_MinVersion.Minor, prv_MinVersion.Build)
				Else
					Return prv_MinVersion
				End If
			End Get
		End Property
		Public ReadOnly Property UpdateMode As UpdateModes
			Get
				Return prv_UpdateMode
			End Get
		End Property
		Public Property FtpUser As String
			Get
				' Runs Crypt(True) on the stored Crypt form; the setter applies Crypt to whatever
				' is assigned.
				Return prv_FtpUser.Crypt(True)
			End Get
			Set(value As String)
				prv_FtpUser = value.Crypt
			End Set
		End Property
		Public Property FtpPassword As String
			Get
				Return prv_FtpPassword.Crypt(True)
			End Get
			Set(value As String)
				prv_FtpPassword = value.Crypt
			End Set
		End Property
		Public Property Host As String
			Get
				Return prv_Host
			End Get
			Set(value As String)
				prv_Host = value
			End Set
		End Property
		Public Overloads Property ShowRetryOnFailureDialog As Boolean
			Get
				Return prv_ShowRetryOnFailureDialog
			End Get
			Set(value As Boolean)
				prv_ShowRetryOnFailureDialog = value
			End Set
		End Property
		Public Overloads Property ClearUpdates As Boolean
			Get
				Return prv_ClearUpdates
			End Get
			Set(value As Boolean)
				prv_ClearUpdates = value
			End Set
		End Property
		Public Overloads Property UseCleanUpLog As Boolean
			Get
				Return prv_UseCleanUpLog
			End Get
			Set(value As Boolean)
				prv_UseCleanUpLog = value
			End Set
		End Property
		Public Overloads Property CleanUpLogName As String
			Get
				Return prv_CleanUpLogName
			End Get
			Set(value As String)
				prv_CleanUpLogName = value
			End Set
		End Property
		Public Overloads Property MaxKeptUpdates As Integer
			Get
				Return prv_MaxKeptUpdates
			End Get
			Set(value As Integer)
				prv_MaxKeptUpdates = value
			End Set
		End Property
		Public ReadOnly Property IsOverwriteMySqlHost As Boolean
			Get
				Return prv_IsOverwriteMySqlHost
			End Get
		End Property
		Public ReadOnly Property OverwriteMySqlHost As String
			Get
				Return prv_OverwriteMySqlHost
			End Get
		End Property
		Public ReadOnly Property IsOverwriteMySqlPort As Boolean
			Get
				Return prv_IsOverwriteMySqlPort
			End Get
		End Property
		Public ReadOnly Property OverwriteMySqlPort As Integer
			Get
				Return prv_OverwriteMySqlPort
			End Get
		End Property
		Public ReadOnly Property IsOverwriteMySqlDatabase As Boolean
			Get
				Return prv_IsOverwriteMySqlDatabase
			End Get
		End Property
		Public ReadOnly Property OverwriteMySqlDatabase As String
			Get
				Return prv_OverwriteMySqlDatabase
			End Get
		End Property
		Public ReadOnly Property IsOverwriteMySqlUser As Boolean
			Get
				Return prv_IsOverwriteMySqlUser
			End Get
		End Property
		Public ReadOnly Property OverwriteMySqlUser As String
			Get
				Return prv_OverwriteMySqlUser
			End Get
		End Property
		Public ReadOnly Property IsOverwriteMySqlPwd As Boolean
			Get
				Return prv_IsOverwriteMySqlPwd
			End Get
		End Property
		Public ReadOnly Property OverwriteMySqlPwd As String
			Get
				Return prv_OverwriteMySqlPwd
			End Get
		End Property
		Public ReadOnly Property IsOverwriteFtpUser As Boolean
			Get
				Return prv_IsOverwriteFtpUser
			End Get
		End Property
		Public ReadOnly Property OverwriteFtpUser As String
			Get
				Return prv_OverwriteFtpUser
			End Get
		End Property
		Public ReadOnly Property IsOverwriteFtpPwd As Boolean
			Get
				Return prv_IsOverwriteFtpPwd
			End Get
		End Property
		Public ReadOnly Property OverwriteFtpPwd As String
			Get
				Return prv_OverwriteFtpPwd
			End Get
		End Property
		Public ReadOnly Property IsOverwriteFtpHost As Boolean
			Get
				Return prv_IsOverwriteFtpHost
			End Get
		End Property
		Public ReadOnly Property OverwriteFtpHost As String
			Get
				Return prv_OverwriteFtpHost
			End Get
		End Property
		Public ReadOnly Property IsOverwriteUpdateHost As Boolean
			Get
				Return prv_IsOverwriteUpdateHost
			End Get
		End Property
		Public ReadOnly Property OverwriteUpdateHost As String
			Get
				Return prv_OverwriteUpdateHost
			End Get
		End Property
		''' <summary>
		''' Gets updatestatus. Retrieves status from Web is necessary.
		''' </summary>
		''' <returns type="UpdateState">
		''' </returns>
		Public ReadOnly Property UpdateStatus As UpdateState Implements iUpdater.UpdateStatus
			Get
				' The first read triggers a network request, possibly with message boxes; later
				' reads return the cached state until RefreshStatus runs again, and a failed check
				' (UpdateCheckFailed) is not retried automatically.
				If prv_UpdateStatus = UpdateState.Unchecked Then RefreshStatus()
				Return prv_UpdateStatus
			End Get
		End Property
		Public ReadOnly Property UpdateAvailable As Boolean Implements iUpdater.UpdateAvailable
			Get
				' Reading UpdateStatus here may itself start the first check.
				Select Case UpdateStatus
					Case UpdateState.ForcedUpdateAvailable, UpdateState.OptionalUpdateAvailable
						Return True
				End Select
				Return False
			End Get
		End Property
		Public ReadOnly Property VersionExpired As Boolean Implements iUpdater.VersionExpired
			Get
				' True when the running version is below the server's minimum, whether or not a
				' newer package can fix it.
				Select Case UpdateStatus
					Case UpdateState.ForcedUpdateAvailable, UpdateState.VersionToOld
						Return True
				End Select
				Return False
			End Get
		End Property
		''' <summary>
		''' Each constructor fills only one of these; DoWebRequest sends cid for an ID above 0,
		''' otherwise ct for a non-empty token, otherwise neither.
		''' </summary>
		Private ReadOnly prv_CompanyID As Integer = 0
		Private ReadOnly prv_CompanyToken As String = String.Empty
#End Region
	''' <summary>
	''' Initializes a new WebUpdater-Object
	''' </summary>
	''' <param name="companyToken">Encrypted company token from MivaRex StartScreen.</param>
	''' <remarks>Can also be done without TokenID (when parameter is String.Empty).</remarks>
	Public Sub New(companyToken As String)
		prv_CompanyToken = companyToken
		InitializeClass()
	End Sub
	''' <summary>
	''' Initializes a new WebUpdater-Object
	''' </summary>
	''' <param name="companyID">Company ID sent with the update request.</param>
	Public Sub New(companyID As Integer)
		prv_CompanyID = companyID
		InitializeClass()
	End Sub
	''' <summary>
	''' Called by both constructors; the Unchecked status makes the first UpdateStatus read perform
	''' the check.
	''' </summary>
	Private Sub InitializeClass()
		prv_WebServiceURL = DEFAULT_UPDATE_URL
		prv_UpdateVersion = Updater.CurrentVersion()
		prv_Changes = String.Empty
		prv_UpdateStatus = UpdateState.Unchecked
  End Sub
	#Region " Public "
			''' <summary>
			''' Checks webserver for latest package version.
			''' </summary>
			Public Sub RefreshStatus() Implements iUpdater.RefreshStatus
				' Placeholder only; every path below replaces it.
				prv_UpdateStatus = UpdateState.ForcedUpdateAvailable
				' DoWebRequest fills UpdateVersion, MinVersion and the other fields before the
				' comparisons below read them.
				If (Not DoWebRequest()) Then
					prv_UpdateStatus = UpdateState.UpdateCheckFailed
				Else
					' Decision table for current 1.0.0: update 1.2.0 with min 1.1.0 gives
					' ForcedUpdateAvailable; update 1.2.0 with min 0.9.0 gives
					' OptionalUpdateAvailable; update 1.2.0 with min 1.5.0 gives VersionToOld
					' because even the offered package is below the minimum; update 1.0.0 with min
					' 1.1.0 also gives VersionToOld; update 1.0.0 with min 0.9.0 gives NoUpdate.
					Dim VersionToOld As Boolean = (Updater.CurrentVersion() < MinVersion)
					Dim UpdateVersionToOld As Boolean = (UpdateVersion < MinVersion)
					If Updater.CurrentVersion() < UpdateVersion Then
						If VersionToOld Then
							If UpdateVersionToOld Then
								prv_UpdateStatus = UpdateState.VersionToOld
							Else
								prv_UpdateStatus = UpdateState.ForcedUpdateAvailable
							End If
						Else
							prv_UpdateStatus = UpdateState.OptionalUpdateAvailable
						End If
					ElseIf VersionToOld Then
						prv_UpdateStatus = UpdateState.VersionToOld
					Else
						prv_UpdateStatus = UpdateState.NoUpdate
					End If
				End If
	End Sub
	''' <summary>
	''' Sends a GET with client and version details, then copies the XML reply into fields. Returns
	''' True only for an HTTP 200 reply that begins with an XML declaration; other status codes
	''' return False silently, while exceptions, including a non-XML body, are shown to the user and
	''' also return False.
	''' </summary>
	Private Function DoWebRequest() As Boolean
		Dim CurrVersion As Version = Updater.CurrentVersion()
		Try
			' An empty URL is thrown into the catch below, so it ends as a message and False.
			If WebServiceURL.Length = 0 Then Throw New ArgumentException("Base.Updater.WebUpdater.WebServiceURL is empty.")
			Dim RequestUpdVersionUrl As String = WebServiceURL
			If RequestUpdVersionUrl.ToLower.Contains("://") = False Then
				RequestUpdVersionUrl = "https://" & RequestUpdVersionUrl.TrimStart("/"c)
			End If
			' clin takes the machine's host name, appn the ApplicationName, and maj to rev the
			' running version's four parts.
			RequestUpdVersionUrl &= "?clin={0}&appn={1}&maj={2}&min={3}&bui={4}&rev={5}"
			Dim CVersion As Version = Updater.CurrentVersion()
			' Version parts that were never given are -1 in .NET, so version 1.2 is sent as maj=1,
			' min=2, bui=0, rev=0.
			Dim AdjMaj As Integer = If(CVersion.Major < 0, 0, CVersion.Major)
			Dim AdjMin As Integer = If(CVersion.Minor < 0, 0, CVersion.Minor)
			Dim AdjBui As Integer = If(CVersion.Build < 0, 0, CVersion.Build)
			Dim AdjRev As Integer = If(CVersion.Revision < 0, 0, CVersion.Revision)
			RequestUpdVersionUrl = String.Format(RequestUpdVersionUrl, System.Net.Dns.GetHostName, ApplicationName, AdjMaj.ToString, AdjMin.ToString, AdjBui.ToString, AdjRev.ToString)
			' A positive company ID takes precedence over the token.
			If prv_CompanyID > 0 Then
				RequestUpdVersionUrl &= "&cid=" & prv_CompanyID.ToString
			ElseIf prv_CompanyToken.Length > 0 Then
				RequestUpdVersionUrl &= "&ct=" & prv_CompanyToken.ToString
			End If
			Dim Watch = New Zensavan.StopWatch
			Watch.Start()
			Dim WebRequest As HttpRequest = Nothing
			' Each pass creates one request; the loop repeats only after a failure when
			' ShowRetryOnFailureDialog is True and the answer is anything other than No.
			Do
				WebRequest = New HttpRequest(RequestUpdVersionUrl, 4000)
				If WebRequest.Exception IsNot Nothing Then
					Dim MsgTxt As String = "Updateprüfung konnte nicht durchgeführt werden." & System.Environment.NewLine & "(Fehler: " & WebRequest.Exception.Message & ")"
					If Me.ShowRetryOnFailureDialog AndAlso Question(MsgTxt, "Erneut versuchen?", MessageButtons.YesNo, MessageDefaultButton.Yes, MessageImage.Exclamation) <> DialogResult.No Then
						Continue Do
					Else
						' Setting Nothing makes the status test below fail, so the function
						' returns False without a further message.
						WebRequest = Nothing
					End If
				End If
				Exit Do
			Loop
			Watch.Stop()
			' Only status 200 is parsed; other status codes skip straight to Return False.
			If WebRequest IsNot Nothing AndAlso WebRequest.StatusCode = System.Net.HttpStatusCode.OK Then
				Dim XmlResponse As String = WebRequest.ResponseText
				' The prefix test is exact and case-sensitive, so any leading whitespace before
				' the XML declaration makes the reply count as non-XML.
				XmlResponse = XmlResponse.HtmlDecode()
				If XmlResponse.StartsWith("<?xml version=") Then
					Dim CompleteFile As XElement = XElement.Parse(XmlResponse)
					' A root without children changes nothing yet still returns True, so the
					' status is computed from the values already held.
					If CompleteFile.HasElements = True Then
						Dim Element As XElement 'Easy Reuse! I love it.
						' Elements are read one by one and a missing or empty one keeps the
						' previous value; if a later element throws, fields assigned before it
						' keep their new values while the function returns False.
						Element = CompleteFile.Element("newversion")
						' A value without a dot, such as "5", is ignored; "1.2.3" is parsed by
						' Version, which throws on malformed text.
						If Element IsNot Nothing AndAlso Element.Value.Length > 0 AndAlso Element.Value.Contains(".") Then prv_UpdateVersion = New Version(Element.Value)
						Element = CompleteFile.Element("changes")
						If Element IsNot Nothing AndAlso Element.Value.Length > 0 Then prv_Changes = Element.Value
						Element = CompleteFile.Element("minversion")
						If Element IsNot Nothing AndAlso Element.Value.Length > 0 Then prv_MinVersion = New Version(Element.Value)
						Element = CompleteFile.Element("updatemode")
						' Unlike the other fields, a missing or empty updatemode resets the mode
						' to Everyone; text that CInt cannot convert throws into the catch.
						If Element IsNot Nothing AndAlso Element.Value.Length > 0 Then prv_UpdateMode = CInt(Element.Value) Else prv_UpdateMode = UpdateModes.Everyone
						Element = CompleteFile.Element("owmh") 'SQL-host
						If Element IsNot Nothing AndAlso Element.Value.Length > 0 Then prv_OverwriteMySqlHost = Element.Value : prv_IsOverwriteMySqlHost = True
						Element = CompleteFile.Element("owmp") 'SQL Port
						' The port is tested through the ToStringOfInt extension rather than the
						' raw text length, then converted with ToInt32.
						If Element IsNot Nothing AndAlso Element.Value.ToStringOfInt.Length > 0 Then prv_OverwriteMySqlPort = Element.Value.ToInt32 : prv_IsOverwriteMySqlPort = True
						Element = CompleteFile.Element("owmd") 'SQL-Database
						If Element IsNot Nothing AndAlso Element.Value.Length > 0 Then prv_OverwriteMySqlDatabase = Element.Value : prv_IsOverwriteMySqlDatabase = True
						Element = CompleteFile.Element("owmur") 'SQL-User
						If Element IsNot Nothing AndAlso Element.Value.Length > 0 Then prv_OverwriteMySqlUser = Element.Value : prv_IsOverwriteMySqlUser = True
						Element = CompleteFile.Element("owmpw") 'SQL-Pwd
						If Element IsNot Nothing AndAlso Element.Value.Length > 0 Then prv_OverwriteMySqlPwd = Element.Value : prv_IsOverwriteMySqlPwd = True
						Element = CompleteFile.Element("owfur") 'Ftp user
						' Only the FTP user and password are stored in Crypt form; the MySQL
						' values are kept as received.
						If Element IsNot Nothing AndAlso Element.Value.Length > 0 Then prv_OverwriteFtpUser = Element.Value.Crypt : prv_IsOverwriteFtpUser = True
						Element = CompleteFile.Element("owfpw") 'Ftp Pwd
						If Element IsNot Nothing AndAlso Element.Value.Length > 0 Then prv_OverwriteFtpPwd = Element.Value.Crypt : prv_IsOverwriteFtpPwd = True
						Element = CompleteFile.Element("owfh") 'FTP host
						If Element IsNot Nothing AndAlso Element.Value.Length > 0 Then prv_OverwriteFtpHost = Element.Value : prv_IsOverwriteFtpHost = True
						Element = CompleteFile.Element("owuh") 'update host
						' Both owfh and owuh end up in Host through CheckSetOverWrites, where owuh
						' wins if both are present.
						If Element IsNot Nothing AndAlso Element.Value.Length > 0 Then prv_OverwriteUpdateHost = Element.Value : prv_IsOverwriteUpdateHost = True
					End If
				Else
					' The whole body becomes the exception message, which the catch shows to the
					' user.
					Throw New Exception(XmlResponse)
				End If
				Return True
			End If
		Catch ex As Exception
			' RefreshStatus maps the resulting False to UpdateCheckFailed.
			Base.ShowMessage.ShowMessage.Exception(ex, "Fehler in WebUpdater.GetUpdVersion")
		End Try
		Return False
	End Function
	''' <summary>
	''' UpdateMode and UpdateVersion come from the last check; without one, the mode is 0 (Everyone)
	''' and the installer name uses the running version. Downloads use HTTP when Host starts with
	''' "http", ignoring case, and FTP otherwise, including for the default empty Host.
	''' </summary>
	Public Function DownloadUpdate() As DownloadResult
		Select Case UpdateMode
			' RunAsAdmin blocks only non-elevated processes, HardwareSupplier blocks every caller,
			' and Everyone passes through.
			Case UpdateModes.RunAsAdmin
				If Not IsRunAsAdmin() Then
					Information("Der Administrator hat die Updatefunktion für Benutzer gesperrt. Starten Sie MivaRex als Administrator (Rechtsklick -> Als Administrator ausführen) um ein Update durchzuführen. ")
					Return DownloadResult.DownloadCancelled
				End If
			Case UpdateModes.HardwareSupplier
				Information("Der Hardwarebetreuer hat die Updatefunktion gesperrt. Warten Sie bitte, bis dieser das Update durchführt. ")
				Return DownloadResult.DownloadCancelled
		End Select
		' Pruning runs before the download, so the new installer is never counted among the files
		' to delete.
		If ClearUpdates Then CleanupUpdateDirectory()

		' The Finally below removes this overlay on every return inside the Try.
		Using Anima = AnimationControls.Create
			AnimationControls.SetText(Anima, "Bereite Update vor...")

			Try
				'If an Old file already exists and Delete fails -> Return
				If File.Exists(InstallerPath) Then File.Delete(InstallerPath)
				' This second test catches a delete that did not remove the file; a locked file
				' makes File.Delete throw instead, which returns UnhandledException.
				If File.Exists(InstallerPath) Then Return DownloadResult.DeleteOldFileFailed
				If Host.StartsWith("http", StringComparison.CurrentCultureIgnoreCase) Then
					' Only the HTTP branch creates the folder, which WebClient.DownloadFile needs
					' to exist.
					If Directory.Exists(Path.GetDirectoryName(InstallerPath)) = False Then Directory.CreateDirectory(Path.GetDirectoryName(InstallerPath))
					If File.Exists(InstallerPath) Then Return DownloadResult.FileExistsRetry
					Using WebClient = New System.Net.WebClient
					' The remote path is built from Host, the lower-cased ApplicationName and the
					' installer file name, e.g. Host, then "app", then
					' "Install_App_01.02.0034.exe".
					Dim RemoteURL As String = Extensions.StringExtensions.CombineURL(Host, {ApplicationName.ToLower, Path.GetFileName(InstallerPath)})
					AnimationControls.SetText(Anima, "Update " & UpdateVersion.ToString & " wird heruntergeladen...")
					WebClient.DownloadFile(RemoteURL, InstallerPath)
					End Using
				Else
					' The FTP branch uses the FtpUser and FtpPassword getters' output and asks
					' only for the bare file name, without the application folder used over HTTP.
					Dim FtpClient As New FTP(FtpUser, FtpPassword, Host)
					FtpClient.DownloadFile(Path.GetFileName(InstallerPath), InstallerPath)
				End If
				' Success is judged only by the file existing after this pause; exceptions from
				' either download end in the catch instead.
				Thread.Sleep(1000)
				If File.Exists(InstallerPath) Then
					Return DownloadResult.DownloadOK
				Else
					Return DownloadResult.DownloadFailed
				End If
			Catch ex As Exception
				' The message includes version and host, and the caller receives
				' UnhandledException rather than the exception.
				Base.ShowMessage.ShowMessage.Exception(ex, "WebUpdater.DownloadUpdate" & UpdateVersion.ToString & " (" & Host & ")")
				Return DownloadResult.UnhandledException
			Finally
				AnimationControls.RemoveFrom(Anima)
			End Try
		End Using

	End Function
	''' <summary>
	''' Starts the installer with "--update=1" and returns right after launch without waiting; a
	''' missing installer throws rather than returning False.
	''' </summary>
	Public Function InstallUpdate() As Boolean Implements iUpdater.InstallUpdate
		If File.Exists(InstallerPath) Then
			Try
				Process.Start(InstallerPath, "--update=1")
			Catch ex As Win32Exception
				' Error 1223 is treated as the user cancelling the launch and gets a plain notice
				' instead of an error dialog; any Win32Exception returns False, while other
				' exception types propagate.
				If ex.NativeErrorCode = 1223 Then
					Information("Update von Benutzer abgebrochen.")
				Else
					Base.ShowMessage.ShowMessage.Exception(ex, "Update-Datei konnte nicht gestartet werden.")
				End If
				Return False
			End Try
			Return True
		Else
			Throw New Exception("File Not found: " & InstallerPath)
		End If
	End Function
	#End Region
	#Region " private "
		''' <summary>
		''' Could also be necessary during Construction.
		''' </summary>
		Public Sub CheckSetOverWrites()
			' Copies the overrides from the last check into the connection settings; nothing
			' applies them automatically, so call this after a check and before DownloadUpdate.
			' The update host line runs last, so it wins over the FTP host when both were sent.
			If IsOverwriteFtpUser Then FtpUser = OverwriteFtpUser
			If IsOverwriteFtpPwd Then FtpPassword = OverwriteFtpPwd
			If IsOverwriteFtpHost Then Host = OverwriteFtpHost
			If IsOverwriteUpdateHost Then Host = OverwriteUpdateHost
		End Sub
	#End Region
	''' <summary>
	''' Deletes all Update files but the last 3 ones.
	''' </summary>
	Private Sub CleanupUpdateDirectory() Implements iUpdater.CleanupUpdateDirectory
		' Sorts the folder's files newest first, skips "waitforit.exe" and the cleanup log, and
		' deletes every counted file from position MaxKeptUpdates on. Any error stops the pass
		' silently; the pause at the end is skipped when the folder does not exist, since Exit Sub
		' leaves before it.
		Dim TheFolder As String = LocalUpdatePath
		Try
			If Directory.Exists(TheFolder) = False Then Exit Sub
			Dim dirInfo As DirectoryInfo = New DirectoryInfo(TheFolder)
			' CreationDateComparer then orders these with later creation times first.
			Dim arrFInfos As FileInfo() = dirInfo.GetFiles()
			' Sort the array of FileInfo objects with our custom comparer
			Array.Sort(arrFInfos, New CreationDateComparer())
			Dim i As Integer = 0
			For Each fi As FileInfo In arrFInfos
				Select Case fi.Name.ToLower
					' Both names are compared lower-cased, so the exclusion ignores case, and
					' excluded files do not advance the counter.
					Case "waitforit.exe", CleanUpLogName.ToLower
						Continue For
				End Select
				i += 1
				' Example with MaxKeptUpdates 3 and files A (newest), B, C, D: A gets i=1 and B
				' i=2 and both stay, while C (i=3) and D (i=4) are deleted.
				If i >= MaxKeptUpdates Then
					fi.Delete()
					If UseCleanUpLog Then
						' One line is appended per deleted file to the log in the same folder; the
						' log is excluded above, so it is never pruned.
						Using sw As StreamWriter = File.AppendText(Path.Combine(TheFolder, CleanUpLogName))
							sw.WriteLine(DateTime.Now.ToShortDateString & " " & DateTime.Now.ToLongTimeString & " | Cleanup: deleted file '" & fi.Name & "'")
						End Using
					End If
				End If
			Next
		Catch ex As Exception
			'Don't care if this fails. New files are downloaded either way.
		End Try
		Thread.Sleep(500)
	End Sub
#Region " Reference "
	#Region " Class: UpdateRequestResult "
		''' <summary>
		''' Maps the reply fields onto attributes of a "data" element, each property bound to an
		''' attribute of the same name; owmp is typed Integer, so the serializer would convert it as
		''' a number.
		''' </summary>
		<Obsolete("Work in progress: Muss erst auf XmlSerializer umgebaut werden.")>
		<XmlType(typeName:="data")>
		Public Class UpdateRequestResult
			Private _newversion As String
			<XmlAttribute(AttributeName:="newversion")>
			Public Property newversion() As String
				Get
					Return Me._newversion
				End Get
				Set(ByVal value As String)
					Me._newversion = value
				End Set
			End Property
			Private _changes As String
			<XmlAttribute(AttributeName:="changes")> _
			Public Property changes() As String
				Get
					Return Me._changes
				End Get
				Set(ByVal value As String)
					Me._changes = value
				End Set
			End Property
			Private _minversion As String
			<XmlAttribute(AttributeName:="minversion")> _
			Public Property minversion() As String
				Get
					Return Me._minversion
				End Get
				Set(ByVal value As String)
					Me._minversion = value
				End Set
			End Property
			Private _updatemode As String
			<XmlAttribute(AttributeName:="updatemode")> _
			Public Property updatemode() As String
				Get
					Return Me._updatemode
				End Get
				Set(ByVal value As String)
					Me._updatemode = value
				End Set
			End Property
			Private _owmh As String
			<XmlAttribute(AttributeName:="owmh")> _
			Public Property owmh() As String
				Get
					Return Me._owmh
				End Get
				Set(ByVal value As String)
					Me._owmh = value
				End Set
			End Property
			Private _owmp As Integer
			<XmlAttribute(AttributeName:="owmp")> _
			Public Property owmp() As Integer
				Get
					Return Me._owmp
				End Get
				Set(ByVal value As Integer)
					Me._owmp = value
				End Set
			End Property
			Private _owmd As String
			<XmlAttribute(AttributeName:="owmd")> _
			Public Property owmd() As String
				Get
					Return Me._owmd
				End Get
				Set(ByVal value As String)
					Me._owmd = value
				End Set
			End Property
			Private _owmur As String
			<XmlAttribute(AttributeName:="owmur")> _
			Public Property owmur() As String
				Get
					Return Me._owmur
				End Get
				Set(ByVal value As String)
					Me._owmur = value
				End Set
			End Property
			Private _owmpw As String
			<XmlAttribute(AttributeName:="owmpw")> _
			Public Property owmpw() As String
				Get
					Return Me._owmpw
				End Get
				Set(ByVal value As String)
					Me._owmpw = value
				End Set
			End Property
			Private _owuh As String
			<XmlAttribute(AttributeName:="owuh")> _
			Public Property owuh() As String
				Get
					Return Me._owuh
				End Get
				Set(ByVal value As String)
					Me._owuh = value
				End Set
			End Property
		End Class
	#End Region
	#Region " Class: CreationDateComparer "
		' Create our custom CreationTime sorting class
		Private Class CreationDateComparer
			Implements IComparer
			''' <summary>
			''' Returns the reverse of chronological order, so Array.Sort lists the newest file
			''' first: a first file created later than the second yields -1. Arguments that are not
			''' FileInfo cause an InvalidCastException.
			''' </summary>
			Public Function Compare(info1 As Object, info2 As Object) As Integer Implements IComparer.Compare
				Dim fileInfo1 As FileInfo = CType(info1, FileInfo)
				Dim fileInfo2 As FileInfo = CType(info2, FileInfo)
				Dim dt1 As DateTime = fileInfo1.CreationTime
				Dim dt2 As DateTime = fileInfo2.CreationTime
				If DateTime.Compare(dt1, dt2) > 0 Then
					' Info1 is newer, should come later
					Return -1
				ElseIf DateTime.Compare(dt1, dt2) < 0 Then
					' Info1 is older, should come sooner
					Return 1
				Else
					Return 0
				End If
			End Function
		End Class
	#End Region
#End Region
End Class
End Namespace
