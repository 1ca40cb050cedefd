Imports Base.Database
Imports Base.DBActions
Imports Base.Extensions
Imports Base.ShowMessage
Imports Chronos.Obsidian.Obsidian
Imports Chronos.Vacation.Vacation
Imports Chronos.Query.Rechte
Imports Chronos.Query.Abwesenheit
Imports SQL = Chronos.CSQLCmd.Mitarbeiter

Namespace Query.Mitarbeiter
  ''' <summary>
  ''' Holds the member-related data access. Each function opens a DBCommand on the shared
  ''' Database.Connection, binds its parameters and hands the command to ExecReaderAsync,
  ''' ExecScalarAsync or ExecNonQueryAsync. The enums give positional column indexes into the tables
  ''' these functions return, so each enum and the column list it mirrors must be kept in the same
  ''' order.
  ''' </summary>
  Module mdlQuery_Mitarbeiter

    ''' <summary>
    ''' Positional indexes into the table GetMember builds. The members follow its column order one
    ''' for one, so Image is index 43. Inserting or moving a column there without the same change
    ''' here shifts every later lookup.
    ''' </summary>
    Public Enum enGetMember
      ID
      ExterneMAID
      Nachname
      Vorname
      FirmaID
      TaetigkeitID
      FunktionID
      AbteilungID
      Adresse1
      Adresse2
      PLZ
      Ort
      Email
      Mobil
      AnredeID
      TitelID
      Kuerzel
      Geburtsdatum
      VersNr
      EintrittsDatum
      AustrittsDatum
      FeiertageLautID
      IsGleitzeit
      Farbe
      Kommentar
      Benutzername
      Passwort
      IsLockedOut
      IsAutoBook
      URL_ISAutoCalc
      URL_IsSechsteWoche
      URL_SechsteWoche
      URL_IsSiebteWoche
      URL_SiebteWoche
      URL_SiebteWocheEnde
      URL_IsNeuerAnspruch
      URL_NeuerAnspruch
      URL_MonateAliquot
      IsAlternativeDRStart
      AlternativeDRStart
      Token
      LohnverrMAID
      Notes
      Image
    End Enum

    ''' <summary>
    ''' Positional indexes for the table GetMemberListDialog returns. Its columns come from
    ''' NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetMemberListDialog, so that layout and this order
    ''' must agree.
    ''' </summary>
    Public Enum enGetMemberListDialog
      ID
      Nachname
      Vorname
      FunktionID
      FunktionName
      AbteilungID
      AbteilungName
      FirmaID
      FirmaName
      Checked
    End Enum

    ''' <summary>
    ''' Positional indexes for the table layout from
    ''' NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetMemberList. Both GetMemberList and
    ''' GetMemberList_CompGroupTasks fill this layout.
    ''' </summary>
    Public Enum enGetMemberList
      m_ID
      m_ExtID
      m_FirmaID
      m_Farbe
      Empty_Farbe
      m_Benutzername
      Titel
      Kuerzel
      m_Nachname
      m_Vorname
      m_Email
      Funktion_Farbe
      FunktionID
      Funktion_Name
      AbteilungID
      Abteilung
      Firma
      StdTaetigkeit_Name
      m_LastLoginDate
      m_IsLockedOut
      m_IsAutoBook
      Foto
      Eintritt
      IsAlternativeDRStart
      AlternativeDRStart
      Austritt
      Geloschen
    End Enum

    ''' <summary>
    ''' Its single member points to enGetMemberList. GetMemberList_CompGroupTasks fills the same
    ''' table layout as GetMemberList, so its rows are read with enGetMemberList.
    ''' </summary>
    Public Enum enGetMemberList_CompGroupTasks
      USE_enGetMemberList
    End Enum

    ''' <summary>
    ''' Positional indexes for the table from
    ''' NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetMemberList_FG, which GetMemberList_FG fills.
    ''' </summary>
    Public Enum enGetMemberList_FG
      f_Name
      m_ID
      m_Farbe
      Empty_Farbe
      m_Nachname
      m_Vorname
      Funktion_Farbe
      Funktion_Name
      Abteilung_Name
      StdTaetigkeit_Name
      m_LastLoginDate
      m_IsLockedOut
    End Enum

    ''' <summary>
    ''' Mirrors the column order GetMemberList_FG_Vac declares, from fg_ID at index 0 to Funktion at
    ''' index 8.
    ''' </summary>
    Public Enum enGetMemberList_FG_Vac
      fg_ID
      f_ID
      f_Name
      m_ID
      Nachname
      Vorname
      m_Farbe
      FunktionID
      Funktion
    End Enum

    ''' <summary>
    ''' Mirrors the columns GetStundenzettel declares. The enum spells Tagessoll as TagesSoll and
    ''' EchtZeiten as Echtzeiten; this makes no difference because only the position is used.
    ''' </summary>
    Public Enum enGetStundenzettel
      Tagesdatum
      Turnuszeiten
      TagesSoll
      ISTZeiten
      Echtzeiten
      TagesIST
      VacPerDay
      ND
      ManKorr
      Status
      Kommentar
      KW
      Day_ddd
      Diff
      Diff_Minutes
      Diff_Neg
      Diff_Pos
      WochSum
    End Enum

    ''' <summary>
    ''' Positional indexes for the table from
    ''' NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetStundenzettel_KontoBlock, which
    ''' GetStundenzettel_KontoBlock fills.
    ''' </summary>
    Public Enum enGetStundenzettel_KontoBlock
      GrundID
      Konto
      Uebertrag
      IST
      Saldo
      Buchungen
    End Enum

    ''' <summary>
    ''' Mirrors the columns of GetMA_Buchungen. Index 0 is the column titled "Buchung am", which
    ''' this enum calls Datum; only the position links them.
    ''' </summary>
    Public Enum enGetMA_Buchungen
      Datum
      Konto
      Kommentar
      Wert
    End Enum

    ''' <summary>
    ''' Mirrors the columns of GetIstGruende. GetIstGruendeAsDictionary reads each row by these
    ''' positions.
    ''' </summary>
    Public Enum enGetIstGruende
      ID
      Zeichen
      Name
      Farbe
      Ganztagsgrund
      NichtInDropdown
      Ist_IstZeit
      Visible
    End Enum

    ''' <summary>
    ''' Positional indexes for the table from
    ''' NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetTaetigkeiten. Both GetTaetigkeiten and
    ''' GetTaetigkeiten_CompanyGroup fill this table.
    ''' </summary>
    Public Enum enGetTaetigkeiten
      ID
      FirmaID
      Name
      Kurz
      ShowKurz
      MinAnzMode
      MinAnz
      MinAnzAdvancedFrom
      MinAnzAdvancedTo
      MinAnzAdvanced
      Farbe
      ForceColor
      Visible
      Bereitschaft
      AllIn
      PayoutLZ
      IgnoreOverlap
      Turnus1
      ShowKurzInPlaner
    End Enum

    ''' <summary>
    ''' Its single member points to enGetTaetigkeiten, because GetTaetigkeiten_CompanyGroup fills
    ''' the same layout as GetTaetigkeiten.
    ''' </summary>
    Public Enum enGetTaetigkeiten_CompanyGroup
      USE_enGetTaetigkeiten
    End Enum

    ''' <summary>
    ''' Positional indexes for the table from NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetFunktionen,
    ''' which GetFunktionen fills.
    ''' </summary>
    Public Enum enGetFunktionen
      ID
      FirmaID
      Name
      Kurz
      ShowKurz
      MinAnzMode
      MinAnz
      MinAnzAdvancedFrom
      MinAnzAdvancedTo
      MinAnzAdvanced
      Farbe
      AllowFeeEdit
    End Enum

    ''' <summary>
    ''' Positional indexes for the table from NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetAbteilungen,
    ''' which GetAbteilungen fills.
    ''' </summary>
    Public Enum enGetAbteilungen
      ID
      FirmaID
      Name
      Farbe
    End Enum

    ''' <summary>
    ''' Mirrors the four columns of GetResponsibilities. arrUserID and CompanyID are aliases with
    ''' the same values as CSVUserIDs (3) and FirmaID (1), so either name reads the same column.
    ''' </summary>
    Public Enum enGetResponsibilities
      ID
      FirmaID
      Name
      CSVUserIDs
      arrUserID = CSVUserIDs
      CompanyID = FirmaID
    End Enum

    ''' <summary>
    ''' Mirrors the two columns GetResponsibilityMa reads, where they are used to group users by
    ''' responsibility.
    ''' </summary>
    Public Enum enGetResponsibilityMa
      ResponsibilityID
      UserID
    End Enum

    ''' <summary>
    ''' Mirrors the columns GetMemberGroup declares for a single group.
    ''' </summary>
    Public Enum enGetMemberGroup
      ID
      FirmaID
      Name
      UIDs_CSV
    End Enum

    ''' <summary>
    ''' Same order as enGetMemberGroup, used for the table GetMemberGroups returns for a whole
    ''' company.
    ''' </summary>
    Public Enum enGetMemberGroups
      ID
      FirmaID
      Name
      UIDs_CSV
    End Enum

    ''' <summary>
    ''' Mirrors the two columns of GetMemberGroup_Members.
    ''' </summary>
    Public Enum enGetMemberGroup_Members
      ID
      UID
    End Enum

    ''' <summary>
    ''' Reads every stored fingerprint of one user and packs each into one text line of five
    ''' underscore-separated fields: finger type, Base64 template, Base64 image, quality and compare
    ''' index. An example line is "2_&lt;template&gt;_&lt;image&gt;_70_1". SetFingerprints parses
    ''' exactly this shape back, so the field order and the separator must stay in step in both
    ''' functions.
    ''' </summary>
    Public Function GetFingerprints(UserID As Integer) As List(Of String)
      ' Column types are set up front so the two binary columns can be cast to Byte() in the loop.
      ' The positional reads DataRow(0) to DataRow(4) rely on this column order.
      Dim dtUserFingerprints As New DataTable
      With dtUserFingerprints.Columns
        .Add("FingerType", GetType(Integer))
        .Add("Template", GetType(Byte()))
        .Add("Image", GetType(Byte()))
        .Add("Quality", GetType(Integer))
        .Add("CompareIndex", GetType(Integer))
      End With


      Using DBCmd As New DBCommand(SQL.GetFingerprints, Database.Connection)
        DBCmd.AddParameter("@UserID", DBDataType.Int, UserID)
        ExecReaderAsync(DBCmd, dtUserFingerprints, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      'generate list of string for fingerprints
      Dim UsersFingerprints As New List(Of String)
      ' A user with no stored fingerprints gets an empty list, not Nothing.
      For Each DataRow As DataRow In dtUserFingerprints.Rows
        Dim userData As String = String.Empty
        userData += DataRow(0).ToString()
        ' Template and image are binary, so they are turned into Base64 text; standard Base64
        ' contains no underscore, which keeps the separator unambiguous. A DBNull in either binary
        ' column makes DirectCast throw, so both columns must hold data.
        userData += "_" + DirectCast(DataRow(1), Byte()).ToBase64()
        userData += "_" + DirectCast(DataRow(2), Byte()).ToBase64()
        userData += "_" + DataRow(3).ToString()
        userData += "_" + DataRow(4).ToString()
        UsersFingerprints.Add(userData)
      Next

      Return UsersFingerprints
    End Function

    ''' <summary>
    ''' Stores a user's fingerprints from lines in the format GetFingerprints produces. The
    ''' edit-flag statement runs first and only once; then each line is written with one reused
    ''' command. An empty list therefore runs only the flag statement.
    ''' </summary>
    Public Sub SetFingerprints(UserID As Integer, Values As List(Of String))

      Using cmd As New DBCommand(SQL.SetFingerprintsEditFlag, Database.Connection)
        cmd.AddParameter("UserID", DBDataType.Int, UserID)

        ExecNonQueryAsync(cmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      ' Parameters are created once with neutral placeholder values, and only their values are
      ' replaced per line. This lets the same command object serve the whole loop.
      Using cmd As New DBCommand(SQL.SetFingerprints, Database.Connection)
        cmd.AddParameter("UserID", DBDataType.Int, UserID)

        cmd.AddParameter("FingerType", DBDataType.Int, 0)
        cmd.AddParameter("Template", DBDataType.ByteArray, Nothing)
        cmd.AddParameter("Image", DBDataType.ByteArray, Nothing)
        cmd.AddParameter("Quality", DBDataType.Int, 0)
        cmd.AddParameter("CompareIndex", DBDataType.Int, 0)

        For Each Value As String In Values
          Try
            ' RemoveEmptyEntries drops empty fields, so a line with an empty field yields fewer
            ' than five parts. Reading the missing index then throws, and the Catch below skips
            ' that line.
            Dim parts As String() = Value.Split(New Char() {"_"c}, StringSplitOptions.RemoveEmptyEntries)

            'convert from string to desired type for db column
            Dim FingerType As Integer = Int32.Parse(parts(0))
            Dim Template As Byte() = parts(1).FromBase64ToByte()
            ' The image goes through Base64ToImage and back to bytes with ToBinary. The template,
            ' by contrast, is decoded straight to bytes.
            Dim Image As Byte() = parts(2).Base64ToImage().ToBinary()
            Dim Quality As Integer = Int32.Parse(parts(3))
            Dim CompareIndex As Integer = Int32.Parse(parts(4))

            'execute real update with given values
            cmd.SetParameter("FingerType", FingerType)
            cmd.SetParameter("Template", Template)
            cmd.SetParameter("Image", Image)
            cmd.SetParameter("Quality", Quality)
            cmd.SetParameter("CompareIndex", CompareIndex)

            ' Runs once per parsed line, with the five values just set on the shared command.
            Call ExecNonQueryAsync(cmd, Reflection.MethodBase.GetCurrentMethod.Name)
          Catch ex As Exception
            ' A failure in parsing or saving one line only shows a message, and the loop goes on
            ' with the next line. Lines written before the failure stay written.
            Call ShowMessage.Exception(ex, "Fingerprint konnte nicht gespeichert werden und wird übersprungen. ")
          End Try
        Next
      End Using
    End Sub

    ''' <summary> Returns table with the member of given id. </summary>
    Public Function GetMember(UID As Integer) As DataTable
      ' Columns are typed and ordered to match enGetMember, so callers can read the member row by
      ' those indexes. When no member matches, the table comes back with its columns but no rows.
      Dim dtLoad As New DataTable
      With dtLoad.Columns
        .Add("ID", GetType(Integer))
        .Add("ExterneMAID", GetType(String))
        .Add("Nachname", GetType(String))
        .Add("Vorname", GetType(String))
        .Add("FirmaID", GetType(Integer))
        .Add("TaetigkeitID", GetType(Integer))
        .Add("FunktionID", GetType(Integer))
        .Add("AbteilungID", GetType(Integer))
        .Add("Adresse1", GetType(String))
        .Add("Adresse2", GetType(String))
        .Add("PLZ", GetType(Integer))
        .Add("Ort", GetType(String))
        .Add("Email", GetType(String))
        .Add("Mobil", GetType(String))
        .Add("AnredeID", GetType(Integer))
        .Add("TitelID", GetType(Integer))
        .Add("Kuerzel", GetType(String))
        .Add("Geburtsdatum", GetType(Date))
        .Add("VersNr", GetType(Decimal))
        .Add("EintrittsDatum", GetType(Date))
        .Add("AustrittsDatum", GetType(Date))
        .Add("FeiertageLautID", GetType(Integer))
        .Add("IsGleitzeit", GetType(Integer))
        .Add("Farbe", GetType(Integer))
        .Add("Kommentar", GetType(String))
        .Add("Benutzername", GetType(String))
        .Add("Passwort", GetType(String))
        .Add("IsLockedOut", GetType(Integer))
        .Add("IsAutoBook", GetType(Integer))
        .Add("URL_ISAutoCalc", GetType(Integer))
        .Add("URL_IsSechsteWoche", GetType(Integer))
        .Add("URL_SechsteWoche", GetType(Date))
        .Add("URL_IsSiebteWoche", GetType(Integer))
        .Add("URL_SiebteWoche", GetType(Date))
        .Add("URL_SiebteWocheEnde", GetType(Date))
        .Add("URL_IsNeuerAnspruch", GetType(Integer))
        .Add("URL_NeuerAnspruch", GetType(Date))
        .Add("URL_MonateAliquot", GetType(Integer))
        .Add("IsAlternativeDRStart", GetType(Integer))
        .Add("AlternativeDRStart", GetType(Date))
        .Add("Token", GetType(String))
        .Add("LohnverrMAID", GetType(Integer))
        .Add("Notes", GetType(String))
        .Add("Image", GetType(Byte()))
      End With

      Using DBCmd As New DBCommand(SQL.GetMember, Database.Connection)
        DBCmd.AddParameter("MitarbeiterID", DBDataType.Int, UID)

        ExecReaderAsync(DBCmd, dtLoad, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dtLoad
    End Function

    ''' <summary>
    ''' Saves a member and returns its ID, or -1 when the scalar call does not succeed; UID 0 takes
    ''' the new-member path below. After the save it does three things in order: it stores the
    ''' password hash and salt, then (for new members) adds group memberships and reloads the
    ''' current user's rights, and finally initialises vacation entitlement according to the
    ''' company's vacation mode.
    ''' </summary>
    Public Function SetMember(UID As Integer, externeMAID As String, AnredeID As Integer, TitelID As Integer, Kuerzel As String, Nachname As String, Vorname As String, FirmaID As Integer, TaetigkeitID As Integer,
                              FunktionID As Integer, AbteilungID As Integer, Adresse1 As String, Adresse2 As String, PLZ As Integer, Ort As String, Email As String, Mobil As String, Geburtsdatum As Date,
                              VersNr As String, EintrittsDatum As Date, AustrittsDatum As Date, IsGleitzeit As Integer, Farbe As Color, Benutzername As String, Passwort As String,
                              IsLockedOut As CheckState, IsAutoBook As CheckState, URL_IsAutoCalc As CheckState, URL_IsSechsteWoche As CheckState, URL_SechsteWoche As Date, URL_IsSiebteWoche As CheckState, URL_SiebteWoche As Date, URL_SiebteWocheEnde As Date,
                              URL_IsNeuerAnspruch As CheckState, URL_NeuerAnspruch As Date, URL_MonateAliquot As Integer, IsAlternativeDRStart As CheckState, AlternativeDRStart As Date, LohnverrMAID As Integer, notes As String) As Integer

      Using DBCmd As New DBCommand(SQL.SetMember, Database.Connection)
        DBCmd.AddParameter("ID", DBDataType.Int, UID)
        DBCmd.AddParameter("ExterneMAID", DBDataType.Str, externeMAID)
        DBCmd.AddParameter("AnredeID", DBDataType.Int, AnredeID)
        DBCmd.AddParameter("TitelID", DBDataType.Int, TitelID)
        DBCmd.AddParameter("Kuerzel", DBDataType.Str, Kuerzel)
        DBCmd.AddParameter("Nachname", DBDataType.Str, Nachname)
        DBCmd.AddParameter("Vorname", DBDataType.Str, Vorname)
        DBCmd.AddParameter("FirmaID", DBDataType.Int, FirmaID)
        DBCmd.AddParameter("TaetigkeitID", DBDataType.Int, TaetigkeitID)
        DBCmd.AddParameter("FunktionID", DBDataType.Int, FunktionID)
        DBCmd.AddParameter("AbteilungID", DBDataType.Int, AbteilungID)
        DBCmd.AddParameter("Adresse1", DBDataType.Str, Adresse1)
        DBCmd.AddParameter("Adresse2", DBDataType.Str, Adresse2)
        DBCmd.AddParameter("PLZ", DBDataType.Int, PLZ)
        DBCmd.AddParameter("Ort", DBDataType.Str, Ort)
        DBCmd.AddParameter("Email", DBDataType.Str, Email)
        DBCmd.AddParameter("Mobil", DBDataType.Str, Mobil)
        ' Each date parameter is reduced to its date part, so no time of day is stored.
        DBCmd.AddParameter("Geburtsdatum", DBDataType.Date, Geburtsdatum.Date)

        'set sv nr or null
        VersNr = VersNr.Trim()
        ' VersNr must not be Nothing, because Trim is called on it directly. Blank or "0" stores
        ' NULL rather than zero. For example, "  0 " trims to "0" and is sent as DBNull, while
        ' "1234" goes to the decimal parameter as text.
        If VersNr.Length = 0 OrElse VersNr = "0" Then
          DBCmd.AddParameter("VersNr", DBDataType.Decimal, DBNull.Value)
        Else
          DBCmd.AddParameter("VersNr", DBDataType.Decimal, VersNr)
        End If

        DBCmd.AddParameter("EintrittsDatum", DBDataType.Date, EintrittsDatum.Date)
        DBCmd.AddParameter("AustrittsDatum", DBDataType.Date, AustrittsDatum.Date)
        DBCmd.AddParameter("IsGleitzeit", DBDataType.Int, IsGleitzeit)
        ' The color is stored as its signed ARGB integer; Color.Red, for instance, becomes -65536.
        DBCmd.AddParameter("Farbe", DBDataType.Int, Farbe.ToArgb())
        DBCmd.AddParameter("Benutzername", DBDataType.Str, Benutzername)
        ' The password is written here in the reversible form that GetPasswort later decodes with
        ' Crypt(True, False). The hash and salt are written separately by SetPasswort once the
        ' save succeeds.
        DBCmd.AddParameter("Passwort", DBDataType.Str, Passwort.Crypt(False, False))
        ' CheckState values go in as their integer values: Unchecked 0, Checked 1, Indeterminate
        ' 2.
        DBCmd.AddParameter("IsLockedOut", DBDataType.Int, IsLockedOut)
        DBCmd.AddParameter("IsAutoBook", DBDataType.Int, IsAutoBook)
        DBCmd.AddParameter("URL_IsAutoCalc", DBDataType.Int, URL_IsAutoCalc)
        DBCmd.AddParameter("URL_IsSechsteWoche", DBDataType.Int, URL_IsSechsteWoche)
        DBCmd.AddParameter("URL_SechsteWoche", DBDataType.Date, URL_SechsteWoche.Date)
        DBCmd.AddParameter("URL_IsSiebteWoche", DBDataType.Int, URL_IsSiebteWoche)
        DBCmd.AddParameter("URL_SiebteWoche", DBDataType.Date, URL_SiebteWoche.Date)
        DBCmd.AddParameter("URL_SiebteWocheEnde", DBDataType.Date, URL_SiebteWocheEnde.Date)
        DBCmd.AddParameter("URL_IsNeuerAnspruch", DBDataType.Int, URL_IsNeuerAnspruch)
        DBCmd.AddParameter("URL_NeuerAnspruch", DBDataType.Date, URL_NeuerAnspruch.Date)
        DBCmd.AddParameter("URL_MonateAliquot", DBDataType.Int, URL_MonateAliquot)

        ' The flag is true only when the box is Checked and the date differs from the fixed date
        ' compared here. Checked with that date stores false, and so does Indeterminate with any
        ' date. The date itself is stored either way.
        Dim altStartFlag As Boolean = (IsAlternativeDRStart = CheckState.Checked AndAlso AlternativeDRStart.Date <> New DateTime(1900, 1, 1))
        DBCmd.AddParameter("IsAlternativeDRStart", DBDataType.Int, altStartFlag)
        DBCmd.AddParameter("AlternativeDRStart", DBDataType.Date, AlternativeDRStart.Date)
        DBCmd.AddParameter("LohnverrMAID", DBDataType.Int, LohnverrMAID)
        DBCmd.AddParameter("Notes", DBDataType.Str, notes)

        Dim NewID As Integer = 0
        ' The scalar returns the saved member's ID, which for a new member is its newly created
        ' ID. For that reason everything in this block uses NewID rather than UID.
        If ExecScalarAsync(DBCmd, NewID, "SetMember") Then

          'set pwd
          Dim saltBase64 = String.Empty
          ' An empty or missing password leaves salt and hash as empty strings. SetPasswort still
          ' runs, with those empty values.
          Dim hashBase64 = String.Empty
          If Not String.IsNullOrEmpty(Passwort) Then
            saltBase64 = CreateSaltBase64()
            hashBase64 = ComputeHashBase64(Passwort, saltBase64, AlgorithmType.SHA256)
          End If
          SetPasswort(NewID, hashBase64, saltBase64, Passwort)

          'new user
          If UID = 0 Then
            For Each GID As Integer In CurrentUser.Rights.GetGroupsByRightID(22)
              Call SetUsersOfGroups(GID, NewID)
            Next
            CurrentUser.Rights.Reload()
          End If

          ' init anspruch
          Select Case VacMode(FirmaID)
            Case VacModes.Old
              sp_SetAnnualVacation(NewID, Now.Date, True)

            Case VacModes.New
              Call ResetCalcDate(NewID)

          End Select

          Return NewID
        End If

        ' Reached when ExecScalarAsync reports failure; none of the follow-up steps above run in
        ' that case.
        Return -1
      End Using
    End Function

    ''' <summary>set member picture.</summary>
    Public Sub SetMemberPic(UID As Integer, ImageData As Byte())
      ' Stores a member's picture together with its size in kilobytes.
      Using cmd As New DBCommand(SQL.SetMemberPic, Database.Connection)
        cmd.AddParameter("ID", DBDataType.Int, UID)

        ' ImageData must not be Nothing, since its Length is read. An empty array is stored as an
        ' empty byte array with a NULL size.
        If ImageData.Length = 0 Then
          cmd.AddParameter("ImageData", DBDataType.ByteArray, New Byte() {})
          cmd.AddParameter("ImageSizeKB", DBDataType.Double, DBNull.Value)
        Else
          cmd.AddParameter("ImageData", DBDataType.ByteArray, ImageData)
          ' Size is bytes divided by 1024, rounded to two decimals. For example, 1536 bytes gives
          ' 1.5 and 2000 bytes gives 1.95.
          cmd.AddParameter("ImageSizeKB", DBDataType.Double, Math.Round(ImageData.Length / 1024, 2))
        End If

        ExecNonQueryAsync(cmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Sub

    ''' <summary>del member picture.</summary>
    Public Sub DelMemberPic(UID As Integer)
      Using cmd As New DBCommand(SQL.DelMemberPic, Database.Connection)
        cmd.AddParameter("UID", DBDataType.Int, UID)
        ExecNonQueryAsync(cmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Sub

    ''' <summary>
    ''' Copies member Id into company CompanyId and returns the ID the scalar yields. The result
    ''' stays 0 if the call writes no value.
    ''' </summary>
    Public Function CloneMember(Id As Integer, CompanyId As Integer) As Integer
      Dim NewMA_ID As Integer = 0

      Using DBCmd As New DBCommand(SQL.CloneMember, Database.Connection)
        DBCmd.AddParameter("Id", DBDataType.Int, Id)
        DBCmd.AddParameter("CompanyId", DBDataType.Int, CompanyId)
        ExecScalarAsync(DBCmd, NewMA_ID, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return NewMA_ID
    End Function

    ''' <summary>Returns worktime-target of month. </summary>
    Public Function GetMA_SollSumBetweenDates(MitarbeiterID As Integer, dBeginn As Date, dEnde As Date) As Decimal
      ' A start after the end returns 0 without touching the database. Equal dates are allowed and
      ' query a single day. Both bounds are cut to their date part first.
      GetMA_SollSumBetweenDates = 0
      If dBeginn.Date > dEnde.Date Then Return 0

      Using DBCmd As New DBCommand(SQL.GetMA_SollSumBetweenDates, Database.Connection)
        DBCmd.AddParameter("MitarbeiterID", DBDataType.Int, MitarbeiterID)
        DBCmd.AddParameter("Beginn", DBDataType.Datetime, dBeginn.Date)
        DBCmd.AddParameter("Ende", DBDataType.Datetime, dEnde.Date)

        ' The function's own return variable receives the scalar, so with no result it keeps the 0
        ' set above.
        ExecScalarAsync(DBCmd, GetMA_SollSumBetweenDates, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Function

    ''' <summary>del user in company.</summary>
    Public Sub DelMember(MitarbeiterID As Integer)
      Using DBCmd As New DBCommand(SQL.DelMember, Database.Connection)
        DBCmd.AddParameter("MitarbeiterID", DBDataType.Int, MitarbeiterID)
        ExecNonQueryAsync(DBCmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Sub

    ''' <summary>archives or unarchives a members, depending of the state of the parameter isArchive</summary>
    Public Sub ArchiveMember(MitarbeiterID As Integer, IsArchive As Boolean)
      Using DBCmd As New DBCommand(SQL.ArchiveMember, Database.Connection)
        DBCmd.AddParameter("MitarbeiterID", DBDataType.Int, MitarbeiterID)
        ' The Boolean is sent as 1 or 0, so the same call both archives and unarchives.
        DBCmd.AddParameter("isArchive", DBDataType.Int, If(IsArchive, 1, 0))
        ExecNonQueryAsync(DBCmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Sub

    ''' <summary>
    ''' Takes only the member ID; no lock value is passed in, so the statement alone decides what is
    ''' written.
    ''' </summary>
    Public Sub SetMitarbeiter_IsLocked(MitarbeiterID As Integer)
      Using DBCmd As New DBCommand(SQL.SetMitarbeiter_IsLocked, Database.Connection)
        DBCmd.AddParameter("mitarbeiterid", DBDataType.Int, MitarbeiterID)
        ExecNonQueryAsync(DBCmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Sub

    ''' <summary>Return all not deleted users for search and record spots.</summary>
    Public Function GetMemberListDialog(intFirmaID As Integer) As DataTable
      ' The table layout comes from the shared NewDT definition, which enGetMemberListDialog
      ' indexes.
      Dim dtReturn As DataTable = NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetMemberListDialog()

      'set final parameters and retrieve data
      Using DBCmd As New DBCommand(SQL.GetMemberListDialog, Database.Connection)
        DBCmd.AddParameter("@FirmaID", DBDataType.Int, intFirmaID)

        ExecReaderAsync(DBCmd, dtReturn, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      'add accpet changes for id
      dtReturn.AcceptChanges()

      ' After AcceptChanges every loaded row is Unchanged, so a caller's later edits, such as
      ' ticking Checked, are the only changes GetChanges reports.
      Return dtReturn
    End Function

    ''' <summary>Return all not deleted users.</summary>
    Public Function GetMemberList(intFirmaID As Integer, WithImages As Boolean, Optional IsArchive As Boolean = False) As DataTable
      ' Same layout GetMemberList_CompGroupTasks uses, indexed by enGetMemberList.
      Dim dtMemberList As DataTable = NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetMemberList()

      'set final parameters and retrieve data
      Using DBCmd As New DBCommand(SQL.GetMemberList, Database.Connection)
        DBCmd.AddParameter("@FirmaID", DBDataType.Int, intFirmaID)
        ' The company group is always sent as 0 here; only the company ID varies per call.
        DBCmd.AddParameter("@FirmengruppeID", DBDataType.Int, 0)
        ' Both flags are sent as 1 or 0. IsArchive defaults to False, so calls that omit it send
        ' 0.
        DBCmd.AddParameter("@WithImages", DBDataType.Int, If(WithImages, 1, 0))
        DBCmd.AddParameter("@IsArchive", DBDataType.Int, If(IsArchive, 1, 0))

        ExecReaderAsync(DBCmd, dtMemberList, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dtMemberList
    End Function

    ''' <summary>Used in projects to assign group task.</summary>
    Public Function GetMemberList_CompGroupTasks(FGID As Integer, intFirmaID As Integer, dStartdate As Date, dEnddate As Date) As DataTable
      ' Reuses the GetMemberList layout, which is why enGetMemberList_CompGroupTasks points to
      ' enGetMemberList.
      Dim dtMemberList As DataTable = NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetMemberList()

      'set final parameters and retrieve data
      Using DBCmd As New DBCommand(SQL.GetMemberList_CompGroupTasks, Database.Connection)
        DBCmd.AddParameter("@FGID", DBDataType.Int, FGID)
        DBCmd.AddParameter("@FirmaID", DBDataType.Int, intFirmaID)
        ' The start is moved to the beginning of its day and the end to the end of its day. This
        ' covers both boundary days in full, whatever times the caller passes.
        DBCmd.AddParameter("@Startdate", DBDataType.Datetime, dStartdate.ToStartOfDay())
        DBCmd.AddParameter("@Enddate", DBDataType.Datetime, dEnddate.ToEndOfDay())

        ExecReaderAsync(DBCmd, dtMemberList, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dtMemberList
    End Function

    ''' <summary> Returns members of a given firmengroup. </summary>
    Public Function GetMemberList_FG(intFGID As Integer) As DataTable
      ' Layout comes from the shared NewDT definition indexed by enGetMemberList_FG.
      Dim dtMemberList As DataTable = NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetMemberList_FG()

      'set final parameters and retrieve
      Using DBCmd As New DBCommand(SQL.GetMemberList_FG, Database.Connection)
        DBCmd.AddParameter("@FGID", DBDataType.Int, intFGID)
        ExecReaderAsync(DBCmd, dtMemberList, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dtMemberList
    End Function

    ''' <summary> Returns members of a given firmengroup having a vacation. </summary>
    Public Function GetMemberList_FG_Vac(intFID As Integer) As DataTable
      ' Columns follow enGetMemberList_FG_Vac. The argument is bound as @F_ID.
      Dim dtMemberList As New DataTable
      With dtMemberList.Columns
        .Add("fg_ID", GetType(Integer))
        .Add("f_ID", GetType(Integer))
        .Add("f_Name", GetType(String))
        .Add("m_ID", GetType(Integer))
        .Add("Nachname", GetType(String))
        .Add("Vorname", GetType(String))
        .Add("m_Farbe", GetType(Integer))
        .Add("FunktionID", GetType(Integer))
        .Add("Funktion", GetType(String))
      End With

      'set final parameters and retrieve
      Using DBCmd As New DBCommand(SQL.GetMemberList_FG_Vac, Database.Connection)
        DBCmd.AddParameter("@F_ID", DBDataType.Int, intFID)
        ExecReaderAsync(DBCmd, dtMemberList, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dtMemberList
    End Function

    ''' <summary>
    ''' Returns the scalar the week-sum query yields for the user and the given date; the Double
    ''' result stays 0 when nothing comes back. Unlike most calls here, the date is passed with its
    ''' time of day.
    ''' </summary>
    Public Function GetSumWoche(UserID As Integer, CurrentDate As Date) As Double

      Using DBCmd As New DBCommand(SQL.GetSumWoche, Database.Connection)
        DBCmd.AddParameter("UserID", DBDataType.Int, UserID)
        DBCmd.AddParameter("CurrentDate", DBDataType.Date, CurrentDate)

        ExecScalarAsync(DBCmd, GetSumWoche, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
      GetSumWoche = GetSumWoche

    End Function

    ''' <summary>Returns timesheet for given range.</summary>
    Public Function GetStundenzettel(UserID As Integer, StartDate As Date, EndDate As Date) As DataTable
      ' Typed columns in the order of enGetStundenzettel. Tagesdatum is DateTime and the sums are
      ' Double, so readers can cast the cells directly.
      Dim dtReturn As New DataTable
      With dtReturn.Columns
        .Add("Tagesdatum", GetType(DateTime))
        .Add("Turnuszeiten", GetType(String))
        .Add("Tagessoll", GetType(Double))
        .Add("ISTZeiten", GetType(String))
        .Add("EchtZeiten", GetType(String))
        .Add("TagesIST", GetType(Double))
        .Add("VacPerDay", GetType(Double))
        .Add("ND", GetType(String))
        .Add("ManKorr", GetType(Double))
        .Add("Status", GetType(Integer))
        .Add("Kommentar", GetType(String))
        .Add("KW", GetType(Integer))
        .Add("Day_ddd", GetType(String))
        .Add("Diff", GetType(Double))
        .Add("Diff_Minutes", GetType(String))
        .Add("Diff_Neg", GetType(Double))
        .Add("Diff_Pos", GetType(Double))
        .Add("WochSum", GetType(Double))
      End With

      Using DBCmd As New DBCommand(SQL.GetStundenzettel, Database.Connection)
        DBCmd.AddParameter("MitarbeiterID", DBDataType.Int, UserID)
        DBCmd.AddParameter("Beginn", DBDataType.Date, StartDate)
        DBCmd.AddParameter("Ende", DBDataType.Date, EndDate)
        ExecReaderAsync(DBCmd, dtReturn, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dtReturn
    End Function

    ''' <summary>Return konto block for stundenzettel.</summary>
    Public Function GetStundenzettel_KontoBlock(intUID As Integer, StartDate As Date, EndDate As Date) As DataTable
      ' Layout comes from the shared NewDT definition indexed by enGetStundenzettel_KontoBlock.
      ' The range is sent as WBeginn and WEnde.
      Dim dtReturn As DataTable = NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetStundenzettel_KontoBlock()

      Using DBCmd As New DBCommand(SQL.GetStundenzettel_KontoBlock, Database.Connection)
        DBCmd.AddParameter("MitarbeiterID", DBDataType.Int, intUID)
        DBCmd.AddParameter("WBeginn", DBDataType.Date, StartDate)
        DBCmd.AddParameter("WEnde", DBDataType.Date, EndDate)
        ExecReaderAsync(DBCmd, dtReturn, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dtReturn
    End Function

    ''' <summary>Return list of all bookings of employee in given month.</summary>
    Public Function GetMA_Buchungen(UID As Integer, Month As Date) As DataTable
      ' Any date within a month expands to that month's first and last day through ToStartOfMonth
      ' and ToEndOfMonth. The range overload below then does the work.
      Return GetMA_Buchungen(UID, Month.ToStartOfMonth, Month.ToEndOfMonth)
    End Function

    ''' <summary>Return list of all bookings of employee in given range.</summary>
    Public Function GetMA_Buchungen(UID As Integer, Beginn As Date, Ende As Date) As DataTable
      ' The header "Buchung am" is display text; code should read that column by enGetMA_Buchungen
      ' index 0.
      Dim dtBuchungen As New DataTable
      With dtBuchungen.Columns
        .Add("Buchung am", GetType(Date))
        .Add("Konto", GetType(String))
        .Add("Kommentar", GetType(String))
        .Add("Wert", GetType(Double))
      End With

      Using DBCmd As New DBCommand(SQL.GetMA_Buchungen, Database.Connection)
        DBCmd.AddParameter("MitarbeiterID", DBDataType.Int, UID)
        ' Bounds are cut to their date part, so a time of day on either argument does not narrow
        ' the range.
        DBCmd.AddParameter("Beginn", DBDataType.Date, Beginn.Date)
        DBCmd.AddParameter("Ende", DBDataType.Date, Ende.Date)

        ExecReaderAsync(DBCmd, dtBuchungen, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dtBuchungen
    End Function

    ''' <summary>
    ''' Returns number of members having selected job. 
    ''' </summary>
    Function GetMemberByFunction_Count(JobID As Integer) As Integer
      ' 0 stays the answer when the query yields nothing.
      GetMemberByFunction_Count = 0
      Using cmd As New DBCommand(SQL.GetMemberByFunction_Count, Database.Connection)
        cmd.AddParameter("@FunktionID", DBDataType.Int, JobID)
        ExecScalarAsync(cmd, GetMemberByFunction_Count, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Function

    ''' <summary>
    ''' The empty string set first is returned when no token is found.
    ''' </summary>
    Public Function GetToken(UserId As Integer) As String
      GetToken = String.Empty
      Using cmd As New DBCommand(SQL.GetToken, Database.Connection)
        cmd.AddParameter("@UserId", DBDataType.Int, UserId)
        ExecScalarAsync(cmd, GetToken, Reflection.MethodBase.GetCurrentMethod().Name)
      End Using
      GetToken = GetToken

    End Function

    ''' <summary>
    ''' Passes back unchanged whatever ExecNonQueryAsync reports.
    ''' </summary>
    Public Function SetToken(UserID As Integer, Token As String) As Boolean

      Using DBCmd As New DBCommand(SQL.SetToken, Database.Connection)
        DBCmd.AddParameter("UserID", DBDataType.Int, UserID)
        DBCmd.AddParameter("Token", DBDataType.Str, Token)

        Return ExecNonQueryAsync(DBCmd, Reflection.MethodBase.GetCurrentMethod().Name)
      End Using
    End Function

    ''' <summary>
    ''' The Boolean result stays False unless the query returns a true value for this token.
    ''' </summary>
    Public Function GetTokenExists(Token As String) As Boolean
      Using cmd As New DBCommand(SQL.GetTokenExists, Database.Connection)
        cmd.AddParameter("Token", DBDataType.Str, Token)

        ExecScalarAsync(cmd, GetTokenExists, Reflection.MethodBase.GetCurrentMethod().Name)
      End Using
      GetTokenExists = GetTokenExists
      Return GetTokenExists

    End Function

    ''' <summary>Returns Ist Gruende as static ds</summary>
    Public Function GetIstGruende(intFirmaID As Integer) As DataTable
      Dim dtTable As New DataTable
      With dtTable.Columns
        ' ID gets default 0 so rows created in code without an ID start at 0. The column order
        ' follows enGetIstGruende.
        .Add("ID", GetType(Integer)).DefaultValue = 0
        .Add("Zeichen", GetType(String))
        .Add("Name", GetType(String))
        .Add("Farbe", GetType(Integer))
        .Add("Ganztagsgrund", GetType(Integer))
        .Add("NichtInDropdown", GetType(Integer))
        .Add("Ist_IstZeit", GetType(Integer))
        .Add("Visible", GetType(Integer))
      End With

      Using DBCmd As New DBCommand(SQL.GetIstGruende, Database.Connection)
        DBCmd.AddParameter("@FirmaID", DBDataType.Int, intFirmaID)

        ExecReaderAsync(DBCmd, dtTable, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dtTable
    End Function

    ''' <summary>Returns Ist Gruende as dictionary with grundid as key and istgrund dto as value.</summary>
    Public Function GetIstGruendeAsDictionary(intFirmaID As Integer) As Dictionary(Of Enums.GrundID, IstGrund)
      ' Builds the dictionary from the rows of GetIstGruende, read by enGetIstGruende positions.
      Dim dtData As DataTable = GetIstGruende(intFirmaID)

      Dim dic As New Dictionary(Of Enums.GrundID, IstGrund)
      ' For each row, a stored color of 0 is replaced by Color.Red, and any other value is taken
      ' as ARGB. Each flag column counts as true only when it equals exactly 1, so a value of 2
      ' gives False. A DBNull in any of these columns makes CInt throw.
      For Each row As DataRow In dtData.Rows
        ' The key is the row ID cast to GrundID. Two rows with the same ID make Dictionary.Add
        ' throw ArgumentException.
        dic.Add(CType(row(enGetIstGruende.ID), Enums.GrundID),
        New IstGrund(CType(row(enGetIstGruende.ID), Enums.GrundID),
                     row(enGetIstGruende.Zeichen).ToString(),
                     If(CInt(row(enGetIstGruende.Farbe)) = 0, Color.Red, Color.FromArgb(CInt(row(enGetIstGruende.Farbe)))),
                     CInt(row(enGetIstGruende.Ganztagsgrund)) = 1,
                     CInt(row(enGetIstGruende.NichtInDropdown)) = 1,
                     CInt(row(enGetIstGruende.Ist_IstZeit)) = 1,
                     CInt(row(enGetIstGruende.Visible)) = 1))
      Next

      Return dic
    End Function

    ''' <summary>Returns list of activites of company.</summary>
    Public Function GetTaetigkeiten(intFirmaID As Integer) As DataTable
      ' Layout comes from the shared NewDT definition indexed by enGetTaetigkeiten.
      Dim dtData As DataTable = NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetTaetigkeiten()

      Using DBCmd As New DBCommand(SQL.GetTaetigkeiten, Database.Connection)
        DBCmd.AddParameter("@FirmaID", DBDataType.Int, intFirmaID)
        ExecReaderAsync(DBCmd, dtData, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dtData
    End Function

    ''' <summary>
    ''' Saves an activity and returns the ID the scalar yields, or 0 if none comes back. Each
    ''' Boolean is sent as 1 or 0 and the MinAnzMode enum as its integer value. The two TimeSpans
    ''' are sent as time-of-day values.
    ''' </summary>
    Public Function SetTaetigkeit(ID As Integer, CompanyID As Integer, Name As String, Kurz As String, ShowKurz As Boolean, MinAnzMode As TimeWalker.MinAnzMode, MinAnz As Integer, MinAnzAdvancedFrom As TimeSpan,
                                  MinAnzAdvancedTo As TimeSpan, MinAnzAdvanced As String, Farbe As Integer, ForceColor As Boolean, Visible As Boolean, Bereitschaft As Boolean, AllIn As Boolean,
                                  PayoutLZ As Boolean, IgnoreOverlap As Boolean, Turnus1 As Boolean, ShowKurzInPlaner As Boolean) As Integer

      Dim NewID As Integer = 0
      Using DBCmd As New DBCommand(SQL.SetTaetigkeit, Database.Connection)
        DBCmd.AddParameter("ID", DBDataType.Int, ID)
        DBCmd.AddParameter("FirmaID", DBDataType.Int, CompanyID)
        DBCmd.AddParameter("Name", DBDataType.Str, Name)
        DBCmd.AddParameter("Kurz", DBDataType.Str, Kurz)
        DBCmd.AddParameter("ShowKurz", DBDataType.Int, If(ShowKurz, 1, 0))
        DBCmd.AddParameter("MinAnzMode", DBDataType.Int, CInt(MinAnzMode))
        DBCmd.AddParameter("MinAnz", DBDataType.Int, MinAnz)
        DBCmd.AddParameter("MinAnzAdvancedFrom", DBDataType.DateAsTime, MinAnzAdvancedFrom)
        DBCmd.AddParameter("MinAnzAdvancedTo", DBDataType.DateAsTime, MinAnzAdvancedTo)
        DBCmd.AddParameter("MinAnzAdvanced", DBDataType.Str, MinAnzAdvanced)
        DBCmd.AddParameter("Farbe", DBDataType.Int, Farbe)
        DBCmd.AddParameter("ForceColor", DBDataType.Int, If(ForceColor, 1, 0))
        DBCmd.AddParameter("Visible", DBDataType.Int, If(Visible, 1, 0))
        DBCmd.AddParameter("Bereitschaft", DBDataType.Int, If(Bereitschaft, 1, 0))
        DBCmd.AddParameter("AllIn", DBDataType.Int, If(AllIn, 1, 0))
        DBCmd.AddParameter("PayoutLZ", DBDataType.Int, If(PayoutLZ, 1, 0))
        DBCmd.AddParameter("IgnoreOverlap", DBDataType.Int, If(IgnoreOverlap, 1, 0))
        DBCmd.AddParameter("Turnus1", DBDataType.Int, If(Turnus1, 1, 0))
        DBCmd.AddParameter("ShowKurzInPlaner", DBDataType.Int, If(ShowKurzInPlaner, 1, 0))

        Call ExecScalarAsync(DBCmd, NewID, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return NewID
    End Function

    ''' <summary>dels a task.</summary>
    Public Sub DelTaetigkeit(ID As Integer)
      Using DBCmd As New DBCommand(SQL.DelTaetigkeit, Database.Connection)
        DBCmd.AddParameter("ID", DBDataType.Int, ID)
        ExecNonQueryAsync(DBCmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Sub

    ''' <summary>Returns list of activites of companygroup.</summary>
    Public Function GetTaetigkeiten_CompanyGroup(companyId As Integer) As DataTable
      ' Same layout as GetTaetigkeiten, so enGetTaetigkeiten applies to rows from either function.
      Dim dt As DataTable = NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetTaetigkeiten()
      Using DBCmd As New DBCommand(SQL.GetTaetigkeiten_CompanyGroup, Database.Connection)
        DBCmd.AddParameter("CompanyId", DBDataType.Int, companyId)
        ExecReaderAsync(DBCmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
      Return dt

    End Function

    ''' <summary>Returns List of jobs for given company.</summary>
    Public Function GetFunktionen(intFirmaID As Integer) As DataTable
      ' Layout comes from the shared NewDT definition indexed by enGetFunktionen.
      Dim dtJobs As DataTable = NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetFunktionen()

      Using DBCmd As New DBCommand(SQL.GetFunktionen, Database.Connection)
        DBCmd.AddParameter("firmaID", DBDataType.Int, intFirmaID)
        ExecReaderAsync(DBCmd, dtJobs, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dtJobs
    End Function

    ''' <summary>
    ''' Saves a job and returns NewID, which starts at 0 and can change only through the
    ''' ExecNonQueryAsync call it is passed to. Booleans are sent as 1 or 0, and MinAnzMode as its
    ''' integer value.
    ''' </summary>
    Public Function SetFunktion(ID As Integer, CompanyID As Integer, Name As String, Kurz As String, ShowKurz As Boolean, MinAnzMode As TimeWalker.MinAnzMode, MinAnz As Integer, MinAnzAdvancedFrom As TimeSpan,
                                MinAnzAdvancedTo As TimeSpan, MinAnzAdvanced As String, Farbe As Integer, AllowFeeEdit As Boolean) As Integer

      Dim NewID As Integer = 0
      Using DBCmd As New DBCommand(SQL.SetFunktion, Database.Connection)
        DBCmd.AddParameter("ID", DBDataType.Int, ID)
        DBCmd.AddParameter("FirmaID", DBDataType.Int, CompanyID)
        DBCmd.AddParameter("Name", DBDataType.Str, Name)
        DBCmd.AddParameter("Kurz", DBDataType.Str, Kurz)
        DBCmd.AddParameter("ShowKurz", DBDataType.Int, If(ShowKurz, 1, 0))
        DBCmd.AddParameter("MinAnzMode", DBDataType.Int, CInt(MinAnzMode))
        DBCmd.AddParameter("MinAnz", DBDataType.Int, MinAnz)
        DBCmd.AddParameter("MinAnzAdvancedFrom", DBDataType.DateAsTime, MinAnzAdvancedFrom)
        DBCmd.AddParameter("MinAnzAdvancedTo", DBDataType.DateAsTime, MinAnzAdvancedTo)
        DBCmd.AddParameter("MinAnzAdvanced", DBDataType.Str, MinAnzAdvanced)
        DBCmd.AddParameter("Farbe", DBDataType.Int, Farbe)
        DBCmd.AddParameter("AllowFeeEdit", DBDataType.Int, If(AllowFeeEdit, 1, 0))

        ExecNonQueryAsync(DBCmd, NewID, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return NewID
    End Function

    ''' <summary>
    ''' Deletes one job by its ID.
    ''' </summary>
    Public Sub DelFunktion(ID As Integer)
      Using DBCmd As New DBCommand(SQL.DelFunktion, Database.Connection)
        DBCmd.AddParameter("ID", DBDataType.Int, ID)

        ExecNonQueryAsync(DBCmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Sub

    ''' <summary>Returns all abteilungen for given company</summary>
    Public Function GetAbteilungen(intFirmaID As Integer) As DataTable
      ' Layout comes from the shared NewDT definition indexed by enGetAbteilungen.
      Dim dtAbt As DataTable = NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetAbteilungen()

      Using DBCmd As New DBCommand(SQL.GetAbteilungen, Database.Connection)
        DBCmd.AddParameter("@FirmaID", DBDataType.Int, intFirmaID)

        ExecReaderAsync(DBCmd, dtAbt, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dtAbt
    End Function

    ''' <summary>save abteilung</summary>
    Public Sub SetAbteilung(ID As Integer, FirmaID As Integer, Name As String, Farbe As Integer)

      ' Saves a department. No ID comes back from this call, so code that needs a new department's
      ' ID has to read it through GetAbteilungen.
      Using DBCmd As New DBCommand(SQL.SetAbteilung, Database.Connection)
        DBCmd.AddParameter("ID", DBDataType.Int, ID)
        DBCmd.AddParameter("FirmaID", DBDataType.Int, FirmaID)
        DBCmd.AddParameter("Name", DBDataType.Str, Name)
        DBCmd.AddParameter("Farbe", DBDataType.Int, Farbe)

        ExecNonQueryAsync(DBCmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Sub

    ''' <summary>del abteilung</summary>
    Public Sub DelAbteilung(ID As Integer)
      Using DBCmd As New DBCommand(SQL.DelAbteilung, Database.Connection)
        DBCmd.AddParameter("ID", DBDataType.Int, ID)
        ExecNonQueryAsync(DBCmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Sub

    Public Function GetResponsibilities(intFirmaID As Integer) As DataTable
      ' Defaults make rows added to this table in code start with ID 0, the requested company, and
      ' an empty name and user list. The column order follows enGetResponsibilities.
      Dim dtResponsibilities As New DataTable
      With dtResponsibilities.Columns
        .Add("ID", GetType(Integer)).DefaultValue = 0
        .Add("FirmaID", GetType(Integer)).DefaultValue = intFirmaID
        .Add("Name", GetType(String)).DefaultValue = ""
        .Add("CSVUserIDs", GetType(String)).DefaultValue = ""
      End With

      Using DBCmd As New DBCommand(SQL.GetResponsibilities, Database.Connection)
        DBCmd.AddParameter("@FirmaID", DBDataType.Int, intFirmaID)

        ExecReaderAsync(DBCmd, dtResponsibilities, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dtResponsibilities
    End Function

    ''' <summary>
    ''' Saves a responsibility's name and returns the ID from the scalar, or 0 if none comes back.
    ''' Its users are stored separately by UpdResponsibilityMa.
    ''' </summary>
    Public Function SetResponsibility(ID As Integer, FirmaID As Integer, Name As String) As Integer
      Dim NewID As Integer = 0
      Using DBCmd As New DBCommand(SQL.SetResponsibility, Database.Connection)
        DBCmd.AddParameter("ID", DBDataType.Int, ID)
        DBCmd.AddParameter("FirmaID", DBDataType.Int, FirmaID)
        DBCmd.AddParameter("Name", DBDataType.Str, Name)

        ExecScalarAsync(DBCmd, NewID, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return NewID
    End Function

    Public Sub DelResponsibility(ID As Integer)
      Using DBCmd As New DBCommand(SQL.DelResponsibility, Database.Connection)
        DBCmd.AddParameter("ID", DBDataType.Int, ID)

        ExecNonQueryAsync(DBCmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Sub

    ''' <summary>
    ''' Replaces the user links of one responsibility. All existing links are deleted first, then
    ''' the whole new list is inserted in one statement, as two separate commands. An empty list
    ''' therefore just removes every link.
    ''' </summary>
    Public Sub UpdResponsibilityMa(ID As Integer, UserIDs As List(Of Integer))
      Using delCmd As New DBCommand(SQL.DelResponsibilityMa, Database.Connection)
        delCmd.AddParameter("ID", DBDataType.Int, ID)
        ExecNonQueryAsync(delCmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      If UserIDs.Count > 0 Then
        Dim Values As New List(Of String)
        For Each uid As Integer In UserIDs
          ' Each pair is formatted from two integers; for example, ID 5 with users 7 and 9 gives
          ' "(5,7)" and "(5,9)". These are joined to "(5,7),(5,9)" and placed into the {0} slot of
          ' the statement text. Duplicate user IDs produce duplicate pairs.
          Values.Add(String.Format("({0},{1})", ID.ToString(), uid.ToString()))
        Next
        Dim strSQL As String = String.Format(SQL.SetResponsibilityMa, String.Join(",", Values.ToArray()))

        Using DBCmd As New DBCommand(strSQL, Database.Connection)
          ExecNonQueryAsync(DBCmd, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using
      End If
    End Sub

    ''' <summary>
    ''' Returns dictionary with key = responsibility id and value is list of linked users
    ''' </summary>
    Public Function GetResponsibilityMa(CompanyID As Integer) As Dictionary(Of Integer, List(Of Integer))
      ' Two typed columns, read below by enGetResponsibilityMa positions.
      Dim dtResponsibilities As New DataTable
      With dtResponsibilities.Columns
        .Add("ResponsibilityID", GetType(Integer))
        .Add("UserID", GetType(Integer))
      End With

      Using DBCmd As New DBCommand(SQL.GetResponsibilityMa, Database.Connection)
        DBCmd.AddParameter("@FirmaID", DBDataType.Int, CompanyID)

        ExecReaderAsync(DBCmd, dtResponsibilities, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      ' Groups rows by responsibility: rows (1,7), (1,9) and (2,7) give {1: [7, 9], 2: [7]}. A
      ' responsibility without any user gets no key at all, so callers should look up with
      ' TryGetValue.
      Dim dic As New Dictionary(Of Integer, List(Of Integer))
      For Each row As DataRow In dtResponsibilities.Rows
        Dim userList As List(Of Integer) = Nothing
        ' TryGetValue hands back the stored list object, so adding to it updates the dictionary
        ' entry directly. Only the first row for each ID creates and registers a list.
        If dic.TryGetValue(CInt(row(enGetResponsibilityMa.ResponsibilityID)), userList) Then
          userList.Add(CInt(row(enGetResponsibilityMa.UserID)))
        Else
          userList = New List(Of Integer)
          userList.Add(CInt(row(enGetResponsibilityMa.UserID)))
          dic.Add(CInt(row(enGetResponsibilityMa.ResponsibilityID)), userList)
        End If
      Next
      Return dic
    End Function

    ''' <summary>
    ''' Loads one member group by its ID, in enGetMemberGroup column order.
    ''' </summary>
    Public Function GetMemberGroup(ID As Integer) As DataTable
      Dim dt As New DataTable
      With dt.Columns
        .Add("ID", GetType(Integer))
        .Add("FirmaID", GetType(Integer))
        .Add("Name", GetType(String))
        .Add("UIDs_CSV", GetType(String))
      End With

      Using DBCmd As New DBCommand(SQL.GetMemberGroup, Database.Connection)
        DBCmd.AddParameter("ID", DBDataType.Int, ID)
        ExecReaderAsync(DBCmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dt
    End Function

    ''' <summary>
    ''' Loads all groups of a company, with the same columns as GetMemberGroup.
    ''' </summary>
    Public Function GetMemberGroups(intFirmaID As Integer) As DataTable
      Dim dt As New DataTable
      With dt.Columns
        .Add("ID", GetType(Integer))
        .Add("FirmaID", GetType(Integer))
        .Add("Name", GetType(String))
        .Add("UIDs_CSV", GetType(String))
      End With

      Using DBCmd As New DBCommand(SQL.GetMemberGroups, Database.Connection)
        DBCmd.AddParameter("@FirmaID", DBDataType.Int, intFirmaID)
        ExecReaderAsync(DBCmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dt
    End Function

    ''' <summary>
    ''' Saves a group and returns the ID the scalar yields. NewID is an Integer, so it is 0 when
    ''' nothing comes back.
    ''' </summary>
    Public Function SetMemberGroup(ID As Integer, FirmaID As Integer, Name As String) As Integer
      Dim NewID As Integer
      Using cmd As New DBCommand(SQL.SetMemberGroup, Database.Connection)
        cmd.AddParameter("ID", DBDataType.Int, ID)
        cmd.AddParameter("FirmaID", DBDataType.Int, FirmaID)
        cmd.AddParameter("Name", DBDataType.Str, Name)

        ExecScalarAsync(cmd, NewID, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return NewID
    End Function

    ''' <summary>
    ''' Deletes one member group by its ID.
    ''' </summary>
    Public Sub DelMemberGroup(ID As Integer)
      Using cmd As New DBCommand(SQL.DelMemberGroup, Database.Connection)
        cmd.AddParameter("ID", DBDataType.Int, ID)
        ExecNonQueryAsync(cmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Sub

    ''' <summary>
    ''' Loads the member links of one group, one row per member UID.
    ''' </summary>
    Public Function GetMemberGroup_Members(ID As Integer) As DataTable
      Dim dt As New DataTable
      With dt.Columns
        .Add("ID", GetType(Integer))
        .Add("UID", GetType(Integer))
      End With

      Using cmd As New DBCommand(SQL.GetMemberGroup_Members, Database.Connection)
        cmd.AddParameter("ID", DBDataType.Int, ID)
        ExecReaderAsync(cmd, dt, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dt
    End Function

    ''' <summary>
    ''' Adds one member to a group; DelMemberGroup_Member is its counterpart.
    ''' </summary>
    Public Sub SetMemberGroup_Members(ID As Integer, UID As Integer)
      Using cmd As New DBCommand(SQL.SetMemberGroup_Members, Database.Connection)
        cmd.AddParameter("ID", DBDataType.Int, ID)
        cmd.AddParameter("UID", DBDataType.Int, UID)
        ExecNonQueryAsync(cmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Sub

    ''' <summary>
    ''' Removes one link. GroupID is bound to the parameter named ID, matching how
    ''' SetMemberGroup_Members names the group.
    ''' </summary>
    Public Sub DelMemberGroup_Member(GroupID As Integer, UID As Integer)
      Using cmd As New DBCommand(SQL.DelMemberGroup_Member, Database.Connection)
        cmd.AddParameter("ID", DBDataType.Int, GroupID)
        cmd.AddParameter("UID", DBDataType.Int, UID)
        ExecNonQueryAsync(cmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Sub

    ''' <summary>Return all titel.</summary>
    Public Function GetTitel(intFirmaID As Integer) As DataTable
      ' Uses the shared combobox list layout from NewDT.
      Dim dtData As DataTable = NewDT.Mitarbeiter.mdlNewDT_Mitarbeiter.GetCBList()

      Using DBCmd As New DBCommand(SQL.GetTitel, Database.Connection)
        DBCmd.AddParameter("firmaID", DBDataType.Int, intFirmaID)
        ExecReaderAsync(DBCmd, dtData, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      Return dtData
    End Function

    ''' <summary>
    ''' The member's own ID is sent along with the name. The Boolean result stays False when the
    ''' query yields nothing.
    ''' </summary>
    Function GetUsernameInUse(intFirmaID As Integer, intUID As Integer, strUsernameToSearch As String) As Boolean
      'returns true for in use or false for free for use
      GetUsernameInUse = False

      Using cmdMA As New DBCommand(SQL.GetUsernameInUse, Database.Connection)
        cmdMA.AddParameter("@FirmaID", DBDataType.Int, intFirmaID)
        cmdMA.AddParameter("@MitarbeiterID", DBDataType.Int, intUID)
        cmdMA.AddParameter("@Benutzername", DBDataType.Str, strUsernameToSearch)

        ExecScalarAsync(cmdMA, GetUsernameInUse, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Function

    ''' <summary>
    ''' 0 is returned when the query yields nothing for this member.
    ''' </summary>
    Public Function GetStdTaetigkeitID(intUID As Integer) As Integer
      GetStdTaetigkeitID = 0

      Using DBCmd As New DBCommand(SQL.GetStdTaetigkeitID, Database.Connection)
        DBCmd.AddParameter("@MitarbeiterID", DBDataType.Int, intUID)

        ExecScalarAsync(DBCmd, GetStdTaetigkeitID, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Function

    ''' <summary>Return encrpyted pwd.</summary>
    Public Function GetPasswort(intUID As Integer) As String
      ' Starts from the empty string, so a missing row leaves empty text to decode. The scalar is
      ' the reversible form written with Crypt(False, False) by SetMember and SetPasswort, and the
      ' Crypt(True, False) call below reverses it.
      GetPasswort = ""

      Using DBCmd As New DBCommand(SQL.GetPasswort, Database.Connection)
        DBCmd.AddParameter("MitarbeiterID", DBDataType.Int, intUID)

        ExecScalarAsync(DBCmd, GetPasswort, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      'decrypt pwd
      GetPasswort = GetPasswort.Crypt(True, False)
    End Function

    ''' <summary>fetches salt for password</summary>
    Public Function GetSalt(userId As Integer) As String
      ' Returns empty when no salt comes back. The salt pairs with the hash that SetPasswort
      ' stores.
      GetSalt = ""
      Using cmd As New DBCommand(SQL.GetSalt, Database.Connection)
        cmd.AddParameter("UserId", DBDataType.Int, userId)
        ExecScalarAsync(cmd, GetSalt, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
      GetSalt = GetSalt
    End Function

    ''' <summary>get vac year start</summary>
    Public Function GetURLYearStart(intUID As Integer) As Date
      ' The scalar is read as text and parsed afterwards, not read as a date directly.
      Dim strDateRaw As String = String.Empty
      Dim dDate As Date

      Using DBCmd As New DBCommand(SQL.GetVacYearStart, Database.Connection)
        DBCmd.AddParameter("MitarbeiterID", DBDataType.Int, intUID)
        ExecScalarAsync(DBCmd, strDateRaw, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using

      ' Date.TryParse uses the current culture. An empty result, or text that is not a date,
      ' throws InvalidCastException carrying the raw text, so callers must expect an exception
      ' rather than a default date.
      If Date.TryParse(strDateRaw, dDate) Then
        GetURLYearStart = dDate
      Else
        Throw New InvalidCastException("'" & strDateRaw & "' is no valid date.")
      End If
    End Function

    ''' <summary>
    ''' set pwd of user
    ''' </summary>
    ''' <param name="pwdHash">hash from salt and pwd</param>
    ''' <param name="pwdSalt">salt for pwd before hashing</param>
    Public Function SetPasswort(userId As Integer, pwdHash As String, pwdSalt As String, passwort As String) As Boolean
      ' saves pwd and salt in db or returns false
      Using DBCmd As New DBCommand(SQL.SetPasswort, Database.Connection)
        ' Stores the reversible password next to hash and salt in one statement. SetMember calls
        ' this right after a successful save, passing NewID.
        DBCmd.AddParameter("Passwort", DBDataType.Str, passwort.Crypt(False, False))
        DBCmd.AddParameter("MitarbeiterID", DBDataType.Int, userId)
        DBCmd.AddParameter("pwdHash", DBDataType.Str, pwdHash)
        DBCmd.AddParameter("pwdSalt", DBDataType.Str, pwdSalt)
        ' Returns whatever ExecNonQueryAsync reports.
        Return ExecNonQueryAsync(DBCmd, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Function

    ''' <summary>
    ''' Looks up a user ID by name; the result stays 0 when nothing matches.
    ''' </summary>
    Public Function GetLogUserId(Name As String) As Integer
      GetLogUserId = 0
      Using cmd As New DBCommand(SQL.GetLogUserId, Database.Connection)
        cmd.AddParameter("Name", DBDataType.Str, Name)
        ExecScalarAsync(cmd, GetLogUserId, Reflection.MethodBase.GetCurrentMethod.Name)
      End Using
    End Function

  End Module
End Namespace
