Imports System.IO
Imports Base.Database

''' <summary>
''' Einstellungsdatei des Programms (Chronos.ini neben der Exe): Datenbankverbindung, Betriebs-Nr,
''' Treiber und die Adressen von Update-Server, Support-Download und Dokumentation. Die Werte der
''' Datei ersetzen beim Start die eingebauten Vorgaben von ConnStr.
''' </summary>
Public Module mdlConfig

    Public Const IniFileName As String = "Chronos.ini"

    Public ReadOnly Property IniPath As String
        Get
            Return Path.Combine(CurrentApplication.StartUpPath(), IniFileName)
        End Get
    End Property

#Region "URLs"
    Public URL_PhpScript_GetVewVersion As String = String.Empty
    Public Http_Host_DownloadVersion As String = String.Empty
    Public URL_App_DownloadLastVersion As String = String.Empty
    Public URL_TeamviewerQS As String = String.Empty
    ''' <summary>
    ''' Ablageort von TeamViewer QuickSupport; in der Datei relativ zum Programmordner.
    ''' </summary>
    Public Local_TeamviewerQS As String = String.Empty
    Private prv_Local_TeamviewerQS As String = String.Empty
    Public URL_iCal_Desc As String = String.Empty
    Public URL_VerlaengerteDienste_Desc As String = String.Empty
    Public URL_tracktime_InterfaceDesc As String = String.Empty
    ''' <summary>
    ''' Sendeskript des SMS-Anbieters; leer: die eingebaute Adresse in ApoSMS.Send.
    ''' </summary>
    Public URL_ApoSMS_Send As String = String.Empty
    ''' <summary>
    ''' Vorlage mit {0} für den Token des Mitarbeiters.
    ''' </summary>
    Private prv_URL_Scripts_iCal As String = String.Empty

    ''' <summary>
    ''' Abo-Adresse des Dienstplans eines Mitarbeiters (iCal).
    ''' </summary>
    Public Function URL_Scripts_iCal(token As String) As String
        Return String.Format(prv_URL_Scripts_iCal, Uri.EscapeDataString(token))
    End Function
#End Region

    ''' <summary>
    ''' Liest die Einstellungsdatei in ConnStr, Database.DriverType und die URLs. Fehlende Schlüssel
    ''' lassen den bisherigen Wert stehen. False, wenn die Datei fehlt.
    ''' </summary>
    Public Function LoadIni() As Boolean
        Return LoadIni(IniPath)
    End Function

    Public Function LoadIni(fileName As String) As Boolean
        If Not File.Exists(fileName) Then Return False
        Dim ini As New IniFile(fileName)
        Dim v = Function(section As String, key As String, current As String) As String
                    ini.TryGetValue(section, key, current)
                    Return current.Trim
                End Function

        ConnStr.ConnStr.Host = v("Server", "Host", ConnStr.ConnStr.Host)
        ConnStr.ConnStr.Port = CInt(v("Server", "Port", ConnStr.ConnStr.Port.ToString))
        ConnStr.ConnStr.DB = v("Server", "Database", ConnStr.ConnStr.DB)
        ConnStr.ConnStr.User = v("Server", "User", ConnStr.ConnStr.User)
        ConnStr.ConnStr.Pwd = v("Server", "Password", ConnStr.ConnStr.Pwd)
        ConnStr.ConnStr.SSLMode = DirectCast([Enum].Parse(GetType(ConnStr.ConnStr.SSLModes), v("Server", "SSLMode", ConnStr.ConnStr.SSLMode.ToString), True), ConnStr.ConnStr.SSLModes)
        ConnStr.ConnStr.CompanyID = CInt(v("Server", "CompanyID", ConnStr.ConnStr.CompanyID.ToString))
        Base.Database.Database.DriverType = DirectCast([Enum].Parse(GetType(DriverTypes), v("Server", "Driver", Base.Database.Database.DriverType.ToString), True), DriverTypes)

        URL_PhpScript_GetVewVersion = v("URL", "GetNewVersion", URL_PhpScript_GetVewVersion)
        Http_Host_DownloadVersion = v("URL", "DownloadVersion", Http_Host_DownloadVersion)
        URL_App_DownloadLastVersion = v("URL", "DownloadLastVersion", URL_App_DownloadLastVersion)
        URL_TeamviewerQS = v("URL", "TeamviewerQS", URL_TeamviewerQS)
        prv_URL_Scripts_iCal = v("URL", "iCal", prv_URL_Scripts_iCal)
        URL_iCal_Desc = v("URL", "iCalDesc", URL_iCal_Desc)
        URL_VerlaengerteDienste_Desc = v("URL", "VerlaengerteDiensteDesc", URL_VerlaengerteDienste_Desc)
        URL_tracktime_InterfaceDesc = v("URL", "TracktimeInterfaceDesc", URL_tracktime_InterfaceDesc)
        URL_ApoSMS_Send = v("URL", "ApoSMS", URL_ApoSMS_Send)
        prv_Local_TeamviewerQS = v("Local", "TeamviewerQS", prv_Local_TeamviewerQS)
        Local_TeamviewerQS = Path.Combine(CurrentApplication.StartUpPath(), prv_Local_TeamviewerQS)
        Return True
    End Function

    ''' <summary>
    ''' Schreibt die aktuellen Werte (Verbindung, Betriebs-Nr, Treiber, URLs) in die Einstellungsdatei.
    ''' </summary>
    Public Sub SaveIni()
        SaveIni(IniPath)
    End Sub

    Public Sub SaveIni(fileName As String)
        Dim lines As New List(Of String) From {
            "[Server]",
            "Host=" & ConnStr.ConnStr.Host,
            "Port=" & ConnStr.ConnStr.Port,
            "Database=" & ConnStr.ConnStr.DB,
            "User=" & ConnStr.ConnStr.User,
            "Password=" & ConnStr.ConnStr.Pwd,
            "SSLMode=" & ConnStr.ConnStr.SSLMode.ToString,
            "CompanyID=" & ConnStr.ConnStr.CompanyID,
            "Driver=" & Base.Database.Database.DriverType.ToString,
            "",
            "[URL]",
            "GetNewVersion=" & URL_PhpScript_GetVewVersion,
            "DownloadVersion=" & Http_Host_DownloadVersion,
            "DownloadLastVersion=" & URL_App_DownloadLastVersion,
            "TeamviewerQS=" & URL_TeamviewerQS,
            "iCal=" & prv_URL_Scripts_iCal,
            "iCalDesc=" & URL_iCal_Desc,
            "VerlaengerteDiensteDesc=" & URL_VerlaengerteDienste_Desc,
            "TracktimeInterfaceDesc=" & URL_tracktime_InterfaceDesc,
            "ApoSMS=" & URL_ApoSMS_Send,
            "",
            "[Local]",
            "TeamviewerQS=" & prv_Local_TeamviewerQS}
        File.WriteAllLines(fileName, lines, System.Text.Encoding.Default)
    End Sub

End Module
