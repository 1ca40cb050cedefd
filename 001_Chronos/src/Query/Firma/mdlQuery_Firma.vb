' Reads and writes company (Firma) data: company records, company groups, admins, login and
' exception logs. Every function follows one pattern: it builds a DBCommand from SQL text held in
' CSQLCmd.Firma (or the local GetModulesSql), binds values by parameter name, runs it on the
' shared Database.Connection, and passes its own method name, taken by reflection, as the last
' argument. Readers either fill a DataTable, whose column positions the enums at the top mirror,
' or map the first row into a small result class or a scalar. Writers return the Boolean that
' ExecNonQueryAsync gives back. The SMS password is encrypted on the way in by SetFirma and
' decrypted on the way out by GetApoSMSLogin, so those two must stay paired.
Imports Base
Imports Base.Database
Imports Base.Extensions
Imports Chronos.Query.MitarbeiterInfo

Namespace Query.Firma
Friend Module mdlQuery_Firma

    'Diese Abfragen werden bei Punkt 4.1 SQL nach Method aufgerufen ----------------------------------------------------
    Enum enGetAdmins
        FirmaID
        AdminId
        Vorname
        Nachname
        NameIntern
        Erstellt
    End Enum

    ''' <summary>
    ''' ContractType is column 0 and Count is column 1, matching the two columns that
    ''' GetFirmaStatistic adds to its table.
    ''' </summary>
    Enum enGetFirmaStatistic
        ContractType
        Count
    End Enum

    ''' <summary>
    ''' These match the five columns that GetLoginLog adds, from FirmaID at 0 to Loginzeit at 4.
    ''' </summary>
    Enum enGetLoginLog
        FirmaID
        Computername
        AppVersion
        Tage
        Loginzeit
    End Enum

    ''' <summary>
    ''' GetApoSMSLogin uses this enum directly: ApoSMS_Pwd is 1, the second column, which is the
    ''' cell it rewrites in place.
    ''' </summary>
    Enum enGetApoSMSLogin
        ApoSMS_User
        ApoSMS_Pwd
    End Enum

    ''' <summary>
    ''' These are the positions for GetFirma's row. Blank lines do not affect numbering, so Token is
    ''' 15, ww_IsAktiv is 16 and Deviation_PostCheckOut is 22.
    ''' </summary>
    Enum enGetFirma
        F_ID
        ''' <summary>
        ''' The brackets escape Short, which is a Visual Basic keyword, so it can serve as a member
        ''' name.
        ''' </summary>
        [Short]
        Name
        Adr1
        Adr2
        PLZ
        Ort
        Telefon
        Farbe
        FG_ID
        ApoSMS_User
        ApoSMS_Pwd
        AnzAditTage_User
        AnzAditTage_Admin

        URL_AliquotOnCreate

        Token

        ww_IsAktiv
        ww_Beginn
        ww_Rythmus

        Deviation_PreCheckIn
        Deviation_PostCheckIn
        Deviation_PreCheckOut
        Deviation_PostCheckOut
    End Enum

    ''' <summary>
    ''' These are the positions for GetFirmaList's table, running from ID at 0 to Sort at 18.
    ''' </summary>
    Enum enGetFirmaList
        ID
        NameIntern
        Edition
        Name
        FirmengruppenID
        IsLockedOut
        InstallDate
        DemoEndDate
        InvoiceStartDate
        InvoiceEndDate
        Comment
        ContractType
        WaWi
        mod_iCal
        mod_PlannerDisplay
        mod_Gantner
        mod_InstantMessenger
        VacCalc
        Sort
    End Enum

    Enum enGetFirmaWechseln
        FirmengruppeID
        ID
        NameIntern
        Name
        IsAdmin
        IsDemoExpired
    End Enum

    Enum enGetFirmenGruppeList
        ID
        Name
        Adresse1
        Adresse2
        PLZ
        Ort
        Telefon
    End Enum

    ''' <summary>
    ''' These match the three columns that GetMyCompanies adds: ID at 0, NameIntern at 1 and Name at
    ''' 2.
    ''' </summary>
    Enum enGetMyCompanies
        ID
        NameIntern
        Name
    End Enum

    Enum enGetWorkweek
        IsAktiv
        Beginn
        Rythmus
    End Enum

    ''' <summary>
    ''' Writes one exception record for a company and user. Cut bounds the version to 10 characters
    ''' and the three texts to 2000 each before binding, so oversized input is trimmed to those
    ''' lengths before it reaches the database.
    ''' </summary>
    Function SetException(CompanyID As Integer, UserID As Integer, Description As String, Stracktrace As String, LastActions As String) As Boolean
        Using cmd = New DBCommand(CSQLCmd.Firma.SetException, Database.Connection)
            cmd.AddParameter("CompanyID", DBDataType._int, CompanyID)
            cmd.AddParameter("UserID", DBDataType._int, UserID)
            cmd.AddParameter("Version", DBDataType._char, CurrentApplication.VersionStringShort(True).Cut(10))
            cmd.AddParameter("Description", DBDataType._char, Description.Cut(2000))
            cmd.AddParameter("Stacktrace", DBDataType._char, Stracktrace.Cut(2000))
            cmd.AddParameter("LastActions", DBDataType._char, LastActions.Cut(2000))

            Return cmd.ExecNonQueryAsync(Reflection.MethodBase.GetCurrentMethod.Name)
        End Using
    End Function

    ''' <summary>
    ''' Lists the companies a user can switch to. The table shape comes from
    ''' NewDT.Firma.GetFirmaWechseln, and its columns are indexed by enGetFirmaWechseln.
    ''' </summary>
    Public Function GetFirmaWechseln(ByVal UserID As Integer) As DataTable
        Dim dt As DataTable = NewDT.Firma.GetFirmaWechseln

        Using cmd As New DBCommand(CSQLCmd.Firma.GetFirmaWechseln, Database.Connection)
            cmd.AddParameter("UserID", DBDataType._int, UserID)

            cmd.ExecReaderAsync(dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return dt
    End Function

    ''' <summary>
    ''' Returns the SMS login for a company, with the password column replaced by its decrypted
    ''' form.
    ''' </summary>
    Public Function GetApoSMSLogin(ByVal FirmaID As Integer) As DataTable
        Dim dt As DataTable = NewDT.Firma.GetApoSMSLogin

        Using cmd As New DBCommand(CSQLCmd.Firma.GetApoSMSLogin, Database.Connection)
            cmd.AddParameter("FirmaID", DBDataType._int, FirmaID)

            cmd.ExecReaderAsync(dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        'Passwort entschlüsseln.
        dt.Rows.Item(0)(enGetApoSMSLogin.ApoSMS_Pwd) = dt.Rows.Item(0)(enGetApoSMSLogin.ApoSMS_Pwd).ToString.Crypt(True, False)

        Return dt
    End Function

    ''' <summary>
    ''' Loads one company into the table from NewDT.Firma.GetFirma, whose columns are read by
    ''' enGetFirma position.
    ''' </summary>
    Public Function GetFirma(ByVal intFirmaID As Integer) As DataTable
        Dim dt As DataTable = NewDT.Firma.GetFirma

        Using cmd As New DBCommand(CSQLCmd.Firma.GetFirma, Database.Connection)
            cmd.AddParameter("FirmaID", DBDataType._int, intFirmaID)

            cmd.ExecReaderAsync(dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return dt
    End Function

    ''' <summary>Speichert die Firmendaten in der Datenbank.</summary>
    Public Function SetFirma(ByVal intID As Integer,
                             ByVal strShort As String,
                             ByVal strName As String,
                             ByVal strAdr1 As String,
                             ByVal strAdr2 As String,
                             ByVal intPLZ As Integer,
                             ByVal strOrt As String,
                             ByVal strTelefon As String,
                             ByVal Farbe As Integer,
                             ByVal intFGID As Integer,
                             ByVal strApoSMS_User As String,
                             ByVal strApoSMS_Pwd As String,
                             ByVal intAnzEditTage_User As Integer,
                             ByVal intAnzEditTage_Admin As Integer,
                             ByVal intURL_AliquotOnCreate As Integer,
                             ByVal strToken As String,
                             ByVal iWorkweek As Integer,
                             ByVal dWorkweek As Date,
                             ByVal iWorkweekRythmus As Integer,
                             ByVal intDev_PreCheckIn As Integer,
                             ByVal intDev_PostCheckIn As Integer,
                             ByVal intDev_PreCheckOut As Integer,
                             ByVal intDev_PostCheckOut As Integer) As Boolean

        ' Every text except Token is trimmed before binding, and Trim is an instance call, so
        ' those strings must not be Nothing. The integer PLZ is converted to text before binding,
        ' e.g. 8010 is sent as "8010".
        Using cmd As New DBCommand(CSQLCmd.Firma.SetFirma, Database.Connection)
            cmd.AddParameter("ID", DBDataType._int, intID)
            cmd.AddParameter("Short", DBDataType._char, strShort.Trim)
            cmd.AddParameter("Name", DBDataType._char, strName.Trim)
            cmd.AddParameter("Adresse1", DBDataType._char, strAdr1.Trim)
            cmd.AddParameter("Adresse2", DBDataType._char, strAdr2.Trim)
            cmd.AddParameter("PLZ", DBDataType._char, intPLZ.ToString.Trim)
            cmd.AddParameter("Ort", DBDataType._char, strOrt.Trim)
            cmd.AddParameter("Telefon", DBDataType._char, strTelefon.Trim)
            cmd.AddParameter("Farbe", DBDataType._int, Farbe)
            cmd.AddParameter("FirmengruppeID", DBDataType._int, intFGID)
            cmd.AddParameter("ApoSMS_User", DBDataType._char, strApoSMS_User.Trim)
            ' The password is encrypted with Crypt(False, False) and the encrypted result is
            ' trimmed; GetApoSMSLogin reverses this with Crypt(True, False).
            cmd.AddParameter("ApoSMS_Pwd", DBDataType._char, strApoSMS_Pwd.Crypt(False, False).Trim)
            cmd.AddParameter("AnzEditTage_User", DBDataType._int, intAnzEditTage_User)
            cmd.AddParameter("AnzEditTage_Admin", DBDataType._int, intAnzEditTage_Admin)
            cmd.AddParameter("URL_AliquotOnCreate", DBDataType._int, intURL_AliquotOnCreate)
            cmd.AddParameter("Token", DBDataType._char, strToken)
            ' The workweek settings go to the ww_ columns; iWorkweek is an integer flag for
            ' ww_IsAktiv, and the rhythm is stored unchanged.
            cmd.AddParameter("ww_IsAktiv", DBDataType._int, iWorkweek)
            ' .Date drops the time of day, so a start at 14:30 is stored as midnight of the same
            ' day.
            cmd.AddParameter("ww_Beginn", DBDataType._date, dWorkweek.Date)
            cmd.AddParameter("ww_Rythmus", DBDataType._int, iWorkweekRythmus)
            ' The four deviation values go unchanged into the columns that enGetFirma lists at
            ' positions 19 to 22.
            cmd.AddParameter("Deviation_PreCheckIn", DBDataType._int, intDev_PreCheckIn)
            cmd.AddParameter("Deviation_PostCheckIn", DBDataType._int, intDev_PostCheckIn)
            cmd.AddParameter("Deviation_PreCheckOut", DBDataType._int, intDev_PreCheckOut)
            cmd.AddParameter("Deviation_PostCheckOut", DBDataType._int, intDev_PostCheckOut)

            Return cmd.ExecNonQueryAsync(Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

    End Function

    ''' <summary>Abfrage Firma Farbe aus Datenbank.</summary>
    Public Function GetFarbe(ByVal intFirmaID As Integer) As Integer
        ' Assigning Nothing to an Integer yields 0, so the function returns 0 if ExecScalarAsync
        ' leaves the variable unchanged.
        Dim intFarbe As Integer = Nothing

        Dim cmd As New DBCommand(CSQLCmd.Firma.GetFarbe, Database.Connection)
        cmd.AddParameter("FirmaID", DBDataType._int, intFirmaID)
        cmd.ExecScalarAsync(intFarbe, Reflection.MethodBase.GetCurrentMethod.Name)

        Return CInt(intFarbe)
    End Function

    ''' <summary>
    ''' Holds the first row of GetSoftwareEdition in typed form.
    ''' </summary>
    Class GetSoftwareEditionResult
        Public Property Edition As SoftwareEdition
        Public Property ContractType As Integer
        Public Property DemoEndDate As Date
    End Class
    ''' <summary>
    ''' Reads the edition, contract type and demo end date for a company, by column position 0, 1
    ''' and 2 of a locally built table. It returns Nothing when no row comes back, so callers must
    ''' check for that before using the result.
    ''' </summary>
    Function GetSoftwareEdition(intFirmaID As Integer) As GetSoftwareEditionResult
        'Edition   As Integer (SoftwareEdition) 
        'ContractType As Integer
        'DemoEndDate As DateTime

        Dim dt As New DataTable
        dt.Columns.Add("Edition", GetType(Integer))
        dt.Columns.Add("ContractType", GetType(Integer))
        dt.Columns.Add("DemoEndDate", GetType(DateTime))

        Dim cmd As New DBCommand(CSQLCmd.Firma.GetSoftwareEdition, Database.Connection)
        cmd.AddParameter("FirmaID", DBDataType._int, intFirmaID)

        cmd.ExecReaderAsync(dt, Reflection.MethodBase.GetCurrentMethod.Name)

        If dt.HasRows() Then
            Dim dr = dt.Rows(0)

            Dim tmp As New GetSoftwareEditionResult
            ' CType converts the integer into a SoftwareEdition without checking it against the
            ' enum's members, so an unknown number passes through as is.
            tmp.Edition = CType(CInt(dr(0)), SoftwareEdition)
            tmp.ContractType = CInt(dr(1))
            ' A NULL demo end becomes Date.MinValue, which lets callers tell "no date" apart from
            ' a real date by comparing against that value.
            tmp.DemoEndDate = If(IsDBNull(dr(2)), Date.MinValue, CDate(dr(2)))

            Return tmp
        End If

        Return Nothing
    End Function

    ''' <summary>Returns True if CompanyLink is activated 
    ''' </summary>
    Public Function GetCompanyLinkActive(intFirmaID As Integer) As Boolean
        ' Starts at 0, so when the scalar call writes nothing the link counts as inactive.
        Dim intCompanylinkwertkorrektur As Integer = Nothing

        Dim cmd As New DBCommand(CSQLCmd.Firma.GetCompanyLinkActive, Database.Connection)
        cmd.AddParameter("FirmaID", DBDataType._int, intFirmaID)

        cmd.ExecScalarAsync(intCompanylinkwertkorrektur, Reflection.MethodBase.GetCurrentMethod.Name)

        ' Only a positive value counts as active. For example, 2 gives True, while 0 or -1 give
        ' False.
        Return CBool(intCompanylinkwertkorrektur > 0)
    End Function


    ''' <summary>Abfrage für die Anzahl Editierbarer Tage für den User oder Admin und SQL-Abfrage.</summary>
    Public Function GetEditDays(ByVal FirmaID As Integer, Optional IsAdmin As Boolean = False) As Integer
        Dim intEditDays As Integer
        Dim j As Integer

        ' j picks the column index: it stays 0 (User) by default and becomes 1 (Admin) when
        ' IsAdmin is True. For example, GetEditDays(5, True) reads dt.Rows(0)(1), the Admin value.
        If IsAdmin Then j = 1

        Dim dt As New DataTable
        dt.Columns.Add("User", GetType(Integer))
        dt.Columns.Add("Admin", GetType(Integer))

        Using cmd As New DBCommand(CSQLCmd.Firma.GetAnzEditTage, Database.Connection)
            cmd.AddParameter("FirmaID", DBDataType._int, FirmaID)

            cmd.ExecReaderAsync(dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        If dt.Rows.Count > 0 Then
            intEditDays = CInt(dt.Rows.Item(0)(j))
        Else
            intEditDays = 0
        End If

        Return intEditDays
    End Function

    ''' <summary>Frage die Workweek ab.</summary>
    Public Function GetWorkweek(ByVal intFirmaID As Integer) As DataTable
        Dim dt As DataTable = NewDT.Firma.GetWorkweek
        Using cmd As New DBCommand(CSQLCmd.Firma.GetWorkweek, Database.Connection)
            ' Unlike the other bindings in this module, this parameter name carries the @ prefix.
            cmd.AddParameter("@FirmaID", DBDataType._int, intFirmaID)
            cmd.ExecReaderAsync(dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return dt
    End Function

    ''' <summary>Prüft ob ein Token für eine Anmeldung mit einer Firma bereits vorhanden ist.</summary>
    Public Function GetTokenExists(ByVal strToken As String) As Boolean
        ' Starts as False, so unless the scalar call writes a value, the token is reported as not
        ' existing.
        Dim blnTokenExists As Boolean = False
        Using cmd As New DBCommand(CSQLCmd.Firma.GetTokenExists, Database.Connection)
            cmd.AddParameter("Token", DBDataType._char, strToken)
            Call cmd.ExecScalarAsync(blnTokenExists, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return blnTokenExists
    End Function

    ''' <summary>Frage die Liste aller Firmen ab.</summary>
    Public Function GetFirmaList() As DataTable
        ' Takes no parameters, so the SQL text alone decides which companies are listed.
        Dim dt As DataTable = NewDT.Firma.GetFirmaList

        Using cmd As New DBCommand(CSQLCmd.Firma.GetFirmaList, Database.Connection)
            cmd.ExecReaderAsync(dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return dt
    End Function

    ''' <summary>Anzahl der Firmen je ContractType</summary>
    Public Function GetFirmaStatistic() As DataTable
        ' The columns follow enGetFirmaStatistic order; ContractType is typed as String in this
        ' table.
        Dim dt As New DataTable
        dt.Columns.Add("ContractType", GetType(String))
        dt.Columns.Add("Count", GetType(Integer))

        Using cmd As New DBCommand(CSQLCmd.Firma.GetFirmaStatistic, Database.Connection)
            cmd.ExecReaderAsync(dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return dt
    End Function

    ''' <summary>Firma sperren/entsperren.</summary>
    Public Function SetFirmaLock(ByVal intID As Integer, ByVal intLock As Integer) As Boolean

        ' intLock is bound unchanged as Locked, so the caller decides between locking and
        ' unlocking by the value it passes.
        Using cmd As New DBCommand(CSQLCmd.Firma.SetFirmaLock, Database.Connection)
            cmd.AddParameter("ID", DBDataType._int, intID)
            cmd.AddParameter("Locked", DBDataType._char, intLock)
            Return cmd.ExecNonQueryAsync(Reflection.MethodBase.GetCurrentMethod.Name)
        End Using
    End Function

    ''' <summary>Speichert die Zusatzinformationen in der Datenbank.</summary>
    Public Function SetFirmaAdInfo(ByVal intID As Integer,
                                   ByVal InstDate As Date,
                                   ByVal DemoEndDate As Date,
                                   ByVal InvDate As Date,
                                   ByVal InvEndDate As Date,
                                   ByVal strComment As String,
                                   ByVal ContractType As Integer,
                                   ByVal WaWi As String,
                                   ByVal Edition As Integer,
                                   ByVal mod_iCal As Integer,
                                   ByVal mod_PlannerDisplay As Integer,
                                   ByVal mod_GantnerWebService As Integer,
                                   ByVal mod_ApoSMS_InstantMessenger As Integer) As Boolean

        ' Any of the four dates equal to Nothing (for Date this is the default, 01/01/0001
        ' 00:00:00) is sent as DBNull, so the column becomes NULL instead of holding year 1.
        Using cmd As New DBCommand(CSQLCmd.Firma.SetFirmaAdInfo, Database.Connection)
            cmd.AddParameter("ID", DBDataType._int, intID)
            If InstDate = Nothing Then
                cmd.AddParameter("InstDate", DBDataType._date, DBNull.Value)
            Else
                cmd.AddParameter("InstDate", DBDataType._date, InstDate)
            End If
            If DemoEndDate = Nothing Then
                cmd.AddParameter("DemoEndDate", DBDataType._date, DBNull.Value)
            Else
                cmd.AddParameter("DemoEndDate", DBDataType._date, DemoEndDate)
            End If
            If InvDate = Nothing Then
                cmd.AddParameter("InvDate", DBDataType._date, DBNull.Value)
            Else
                cmd.AddParameter("InvDate", DBDataType._date, InvDate)
            End If
            If InvEndDate = Nothing Then
                cmd.AddParameter("InvEndDate", DBDataType._date, DBNull.Value)
            Else
                cmd.AddParameter("InvEndDate", DBDataType._date, InvEndDate)
            End If
            ' In Visual Basic, comparing a Nothing string with String.Empty using = also yields
            ' True, so both empty and null comments are stored as NULL.
            If strComment = String.Empty Then
                cmd.AddParameter("Comment", DBDataType._char, DBNull.Value)
            Else
                cmd.AddParameter("Comment", DBDataType._char, strComment)
            End If
            cmd.AddParameter("ContractType", DBDataType._int, ContractType)
            cmd.AddParameter("WaWi", DBDataType._char, WaWi)
            cmd.AddParameter("Edition", DBDataType._int, Edition)
            cmd.AddParameter("mod_iCal", DBDataType._int, mod_iCal)
            cmd.AddParameter("mod_PlannerDisplay", DBDataType._int, mod_PlannerDisplay)
            ' Two bound names differ from their argument names: mod_GantnerWebService is bound as
            ' mod_Gantner, and mod_ApoSMS_InstantMessenger as mod_InstantMessenger.
            cmd.AddParameter("mod_Gantner", DBDataType._int, mod_GantnerWebService)
            cmd.AddParameter("mod_InstantMessenger", DBDataType._int, mod_ApoSMS_InstantMessenger)
            Return cmd.ExecNonQueryAsync(Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

    End Function

    ''' <summary>Eine neue Firma anlegen.</summary>
    Public Function SetNewFirma(strFGName As String, intFID As Integer,
                                strNameIntern As String, strNameApotheke As String) As String
        ' This variable is a String despite its prefix, so callers receive the new ID as text. It
        ' starts as "", which is what comes back if the scalar call writes nothing.
        Dim intNewFirmaID As String = ""

        Using cmd As New DBCommand(CSQLCmd.Firma.SetNewFirma, Database.Connection)
            cmd.AddParameter("FGName", DBDataType._char, strFGName)
            cmd.AddParameter("FID", DBDataType._int, intFID)
            cmd.AddParameter("NameIntern", DBDataType._char, strNameIntern)
            cmd.AddParameter("Name", DBDataType._char, strNameApotheke)

            cmd.ExecScalarAsync(intNewFirmaID, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return intNewFirmaID
    End Function

    ''' <summary> Gibt die Liste der vorhandenen Firmen zurück, die der Mitarbeiter bearbeiten kann </summary>
    Public Function GetMyCompanies(ByVal UserID As Integer, ByVal CompanyID As Integer) As DataTable
        ' The columns follow enGetMyCompanies order.
        Dim dt As New DataTable
        With dt.Columns
            .Add("ID", GetType(Integer))
            .Add("NameIntern", GetType(String))
            .Add("Name", GetType(String))
        End With

        Dim cmd As New Base.Database.DBCommand(CSQLCmd.Firma.GetMyCompanies, Base.Database.Database.Connection)
        ' The user is bound as MitarbeiterID, and the company passed in is bound as FirmaID.
        cmd.AddParameter("MitarbeiterID", DBDataType._int, UserID)
        cmd.AddParameter("FirmaID", DBDataType._int, CompanyID)
        cmd.ExecReaderAsync(dt, Reflection.MethodBase.GetCurrentMethod.Name)

        Return dt
    End Function


    'Diese Abfragen werden bei Punkt 4.2 SQL nach Method aufgerufen -----------------------------------------------------

    Class Modules
        ''' <summary>
        ''' One flag per optional company module, filled by GetModules; every flag defaults to
        ''' False.
        ''' </summary>
        Public iCal As Boolean
        Public PlannerDisplay As Boolean
        Public Gantner As Boolean
        Public InstantMessenger As Boolean
    End Class

    Private Const GetModulesSql As String =
"

SET @FirmaID=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT 
	f.mod_iCal,
	f.mod_PlannerDisplay,
    f.mod_Gantner,
    f.mod_InstantMessenger
FROM firma_adinfo f
WHERE f.Id = @FirmaID;

"
    ''' <summary>
    ''' Reads a company's four module switches from firma_adinfo by column position. Each flag is
    ''' True only when the stored value is exactly 1, so 0 and 2 both give False. When no row
    ''' matches, it returns a Modules object with every flag False rather than Nothing, unlike
    ''' GetSoftwareEdition.
    ''' </summary>
    Function GetModules(ByVal CompanyID As Integer) As Modules
        Dim dt As New DataTable
        dt.Columns.Add("mod_iCal", GetType(Integer))
        dt.Columns.Add("mod_PlannerDisplay", GetType(Integer))
        dt.Columns.Add("mod_Gantner", GetType(Integer))
        dt.Columns.Add("mod_InstantMessenger", GetType(Integer))

        Dim cmd As New DBCommand(GetModulesSql, Database.Connection)
        cmd.AddParameter("FirmaID", DBDataType._int, CompanyID)
        cmd.ExecReaderAsync(dt, Reflection.MethodBase.GetCurrentMethod.Name)

        Dim companyModules = New Modules
        If dt.HasRows() Then
            companyModules.iCal = (CInt(dt.Rows(0)(0)) = 1)
            companyModules.PlannerDisplay = (CInt(dt.Rows(0)(1)) = 1)
            companyModules.Gantner = (CInt(dt.Rows(0)(2)) = 1)
            companyModules.InstantMessenger = (CInt(dt.Rows(0)(3)) = 1)
        End If

        Return companyModules
    End Function


    'Abfragen die bei Other platziert sind ------------------------------------------------------------------------------
    Public Function GetFirmenGruppeList() As DataTable
        ' Fills the table from NewDT.Firma.GetFirmenGruppeList, whose columns
        ' enGetFirmenGruppeList indexes; the query takes no parameters.
        Dim dt As DataTable = NewDT.Firma.GetFirmenGruppeList

        Using cmd As New DBCommand(CSQLCmd.Firma.GetFirmengruppeList, Database.Connection)
            cmd.ExecReaderAsync(dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return dt
    End Function

    ''' <summary>
    ''' The columns mirror enGetLoginLog. The query takes no parameters, so the SQL text alone
    ''' decides which logins are returned.
    ''' </summary>
    Public Function GetLoginLog() As DataTable
        Dim dt As New DataTable
        With dt.Columns
            .Add("FirmaID", GetType(Integer))
            .Add("Computername", GetType(String))
            .Add("AppVersion", GetType(String))
            .Add("Tage", GetType(Integer))
            .Add("Loginzeit", GetType(Date))
        End With

        Using cmd As New DBCommand(CSQLCmd.Firma.GetLoginLog, Database.Connection)
            cmd.ExecReaderAsync(dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return dt
    End Function

    ''' <summary>
    ''' The columns mirror enGetAdmins; each row pairs one admin with the company it belongs to.
    ''' </summary>
    Public Function GetAdmins() As DataTable
        Dim dt As New DataTable
        With dt.Columns
            .Add("FirmaID", GetType(Integer))
            .Add("AdminId", GetType(Integer))
            .Add("Vorname", GetType(String))
            .Add("Nachname", GetType(String))
            .Add("NameIntern", GetType(String))
            .Add("Erstellt", GetType(Date))
        End With

        Using cmd As New DBCommand(CSQLCmd.Firma.GetAdmins, Database.Connection)
            cmd.ExecReaderAsync(dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return dt
    End Function

    ''' <summary>
    ''' Removes an admin's assignment to a company. It binds the same adminId and adminFirmaId names
    ''' as SetAdmin, which sends those two values through CSQLCmd.Firma.SetAdmin instead.
    ''' </summary>
    Public Function DelAdmin(adminId As Integer, firmaId As Integer) As Boolean
        Using cmd As New DBCommand(CSQLCmd.Firma.DelAdmin, Database.Connection)
            cmd.AddParameter("adminId", DBDataType._int, adminId)
            cmd.AddParameter("adminFirmaId", DBDataType._int, firmaId)

            Return cmd.ExecNonQueryAsync(Reflection.MethodBase.GetCurrentMethod.Name)
        End Using
    End Function

    Public Function SetAdmin(adminId As Integer, firmaId As Integer) As Boolean
        Using cmd As New DBCommand(CSQLCmd.Firma.SetAdmin, Database.Connection)
            cmd.AddParameter("adminId", DBDataType._int, adminId)
            cmd.AddParameter("adminFirmaId", DBDataType._int, firmaId)

            Return cmd.ExecNonQueryAsync(Reflection.MethodBase.GetCurrentMethod.Name)
        End Using
    End Function

End Module
End Namespace
