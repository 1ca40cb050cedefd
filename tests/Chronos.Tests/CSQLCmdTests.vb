Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Base.Database
Imports Xunit

''' <summary>
''' Against chronos_test: every SQL text of CSQLCmd runs on the loaded schema as the program runs it on
''' the ADO.NET driver (through Base's DBCommand, which drops the ODBC header), with one typed value per header
''' parameter, each in its own connection and a transaction that is rolled back; the overlap trigger on istzeiten refuses overlapping times;
''' SetTurnusHeader returns the id of the turnus it wrote.
''' </summary>
<Collection("chronos_test")>
Public Class CSQLCmdTests

    ''' <summary>Texts that fail on the ADO.NET path although the schema is right; nothing calls them.</summary>
    Private Shared ReadOnly ExpectedFailures As New Dictionary(Of String, String) From {
        {"NestedSet.SetNode", "DBCommand drops the statement whose INSERT text holds ?, so EXECUTE … USING meets the UPDATE prepared before it"}}

    ''' <summary>
    ''' Values the texts need instead of the ones the name gives (key: "Class.Text:Name" or "Name"): the NestedSet
    ''' table made below, dates for the date flags, an admin row the seed (1, 1) does not hold already, and
    ''' ID 0 (a new row), so that rows other tests left behind do not collide.
    ''' </summary>
    Private Shared ReadOnly Fixed As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
        {"Table", "ns_test"}, {"Flags.SetCompanyFlag_Date:Value", #5/6/2024 8:00:00 AM#}, {"Flags.SetUserFlag_Date:Value", #5/6/2024 8:00:00 AM#},
        {"Firma.SetAdmin:AdminId", 2}, {"ID", 0}}

    Private Const DateNames As String = "^(w?beginnc?|w?endec?|ww_beginn|beginn_(start|ende)|kommt|geht|start|stichtag|zeitstempel|(ma|chef)bestaetigt|readdatetime|(start|end)(time|date)|(current|lastlogin|demoend|inst|inv|invend)?date|date_(start|end)|dateupdate|\w*datum|url_(sechstewoche|siebtewoche(ende)?|neueranspruch)|alternativedrstart)$"
    Private Const TextNames As String = "^(adresse\d|aktion(_log)?|aposms_\w+|appversion|bearbeiter|benutzername|beschreibung|betreff|bezeichnung|body|comment|computername|description|email|fgname|flag|firmatoken|hostname|installednetframeworks|key|kommentar|kuerzel|kurz|lastactions|localip|mankommentar|mobil|(vor|nach)?name|nameintern|nodename|notes|os|ort|passwort|processor|releasetype|screenresolution|short|stacktrace|subject|table|telefon|token|version|zeichen|pwdhash|value)$"

    Public Sub New()
        ChronosTestDb.Use()
    End Sub

    <Fact>
    Public Sub EveryCSQLCmdTextRunsOnTheSchema()
        Dim texts = GetType(CSQLCmd.Login).Assembly.GetTypes().Where(Function(t) t.Namespace = "Chronos.CSQLCmd").
            SelectMany(Function(t) t.GetFields(BindingFlags.Public Or BindingFlags.Static).Where(Function(f) f.FieldType Is GetType(String)).
            Select(Function(f) New KeyValuePair(Of String, String)(t.Name & "." & f.Name, CStr(f.GetValue(Nothing))))).ToList()
        texts.Add(New KeyValuePair(Of String, String)("DienstplanV3.GetAbsence", CSQLCmd.DienstplanV3.GetAbsence("2,10,99")))
        Assert.True(texts.Count > 250, texts.Count & " Texte gefunden")

        Dim failures As New List(Of String)
        For Each t In texts
            Dim err = Run(t.Key, t.Value)
            If ExpectedFailures.ContainsKey(t.Key) = (err Is Nothing) Then failures.Add(t.Key & ": " & If(err, "läuft, steht aber unter ExpectedFailures"))
        Next
        Assert.True(failures.Count = 0, String.Join(Environment.NewLine, failures))
    End Sub

    ''' <summary>Runs one text as the program does and reads every result set; returns the error or Nothing.</summary>
    Private Shared Function Run(key As String, sql As String) As String
        If key = "Mitarbeiter.SetResponsibilityMa" Then sql = String.Format(sql, "(1,2)")
        Dim con As New DBConnection(Base.DriverTypes.AdoNET)
        Try
            Using con.NETCon
                con.NETCon.Open()
                If key.StartsWith("NestedSet.") Then
                    Using c As New MySql.Data.MySqlClient.MySqlCommand("DROP TEMPORARY TABLE IF EXISTS ns_test; CREATE TEMPORARY TABLE ns_test (ID INT AUTO_INCREMENT PRIMARY KEY, Name VARCHAR(100), LFT INT, RGT INT)", con.NETCon)
                        c.ExecuteNonQuery()
                    End Using
                End If
                Using tx = con.NETCon.BeginTransaction(), cmd As New DBCommand(sql, con)
                    Dim header = sql.Substring(0, Math.Max(0, sql.IndexOf("<odbc_header_end>")))
                    Dim names = Regex.Matches(header, "SET\s+@(\w+)\s*=\s*\?", RegexOptions.IgnoreCase).Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToList()
                    For Each n In names
                        Dim p = Typed(key, n)
                        cmd.AddParameter("@" & n, p.Type, p.Value)
                    Next
                    If key = "ServerVariables.GetValue" Then
                        cmd.AddParameter("variable_Name", DBDataType.VarChar, "Ssl_cipher")
                        cmd.ReplaceUndefinedVarsWithDefinedVars()
                    End If
                    cmd.NETCom.Transaction = tx
                    Using r = cmd.NETCom.ExecuteReader()
                        Do
                            While r.Read() : End While
                        Loop While r.NextResult()
                    End Using
                    tx.Rollback()
                End Using
            End Using
            Return Nothing
        Catch ex As Exception
            Return ex.Message.Split({ControlChars.Lf}, 2)(0)
        End Try
    End Function

    ''' <summary>Type and value of a parameter, told by its name.</summary>
    Private Shared Function Typed(key As String, name As String) As (Type As DBDataType, Value As Object)
        Dim v As Object = Nothing
        If Fixed.TryGetValue(key & ":" & name, v) OrElse Fixed.TryGetValue(name, v) Then
            Return (If(TypeOf v Is Integer, DBDataType.Int, If(TypeOf v Is Date, DBDataType.DateTime, If(TypeOf v Is Decimal, DBDataType.Decimal, DBDataType.VarChar))), v)
        End If
        Dim n = name.ToLowerInvariant()
        If Regex.IsMatch(n, DateNames) Then Return (DBDataType.DateTime, If(n.Contains("end"), #5/12/2024 11:59:59 PM#, #5/6/2024 8:00:00 AM#))
        If Regex.IsMatch(n, "^time_|_beginn$|_ende$|^minanzadvanced.") Then Return (DBDataType.Time, New TimeSpan(8, 0, 0))
        If Regex.IsMatch(n, "^(istzeit|lz(50|75|100)|sollarbeitszeit(_sumtag)?|wochenstunden|weeklydiff|imagesizekb)$") Then Return (DBDataType.Double, 1.5)
        If Regex.IsMatch(n, "^(wert|versnr|naz_|haz|max|uez|lz_|minpause|drin)") Then Return (DBDataType.Decimal, 1.5D)
        If Regex.IsMatch(n, "^(image|imagedata|template)$") Then Return (DBDataType.Binary, New Byte() {1, 2, 3})
        If Regex.IsMatch(n, TextNames) Then Return (DBDataType.VarChar, "x")
        Return (DBDataType.Int, 1)
    End Function

    ' SetTurnusHeader returns the id of the turnus it wrote, also when it updates one older than the newest.
    <Fact>
    Public Sub SetTurnusHeaderReturnsTheIdOfTheUpdatedTurnus()
        ChronosTestDb.Exec("DELETE FROM turnus WHERE MitarbeiterID=4301")
        Try
            Dim older = CInt(ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Rythmus, Wochenstunden) VALUES (4301, '2030-01-07', 1, 40); SELECT LAST_INSERT_ID();"))
            ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Rythmus, Wochenstunden) VALUES (4301, '2030-02-04', 1, 40)")
            Dim id As Integer = 0
            Using cmd As New DBCommand(CSQLCmd.Turnus.SetTurnusHeader, Database.Connection)
                cmd.AddParameter("ID", DBDataType.SQ_INTEGER, older)
                cmd.AddParameter("MitarbeiterID", DBDataType.SQ_INTEGER, 4301)
                cmd.AddParameter("Beginn", DBDataType.SQ_DATETIME, #1/14/2030#)
                cmd.AddParameter("Rythmus", DBDataType.SQ_INTEGER, 1)
                cmd.AddParameter("Wochenstunden", DBDataType.SQ_DOUBLE, 38.5)
                Assert.True(Base.DBActions.ExecScalarAsync(cmd, id, "SetTurnusHeader"))
            End Using
            Assert.Equal(older, id)
        Finally
            ChronosTestDb.Exec("DELETE FROM turnus WHERE MitarbeiterID=4301")
        End Try
    End Sub

    ' The program saves times with SetISTZeit_Manually and takes error 1644 (the trigger's SIGNAL) as an overlap.
    <Fact>
    Public Sub OverlapTriggerRefusesOverlappingTimesButNotAdjacentOnes()
        ChronosTestDb.Exec("DELETE FROM istzeiten WHERE MitarbeiterID=2 AND Beginn BETWEEN '2030-01-07' AND '2030-01-08'")
        Try
            Dim time = Function(b As Date, e As Date) New Query.Terminal.SetISTZeit_ManuallyDto With {
                .MitarbeiterID = 2, .Beginn = b, .Ende = e, .TaetigkeitId = 1, .GrundId = Enums.GrundID.Anwesend, .Sts = Status.ISTZeitStatus.editOK_User}
            Assert.True(time(#1/7/2030 8:00:00 AM#, #1/7/2030 12:00:00 PM#).Save())
            Dim ex = Assert.Throws(Of Base.MySqlSignalException)(Sub() time(#1/7/2030 11:00:00 AM#, #1/7/2030 1:00:00 PM#).Save())
            Assert.Equal("1644", ex.ErrorCode)
            Assert.True(time(#1/7/2030 12:00:00 PM#, #1/7/2030 1:00:00 PM#).Save())
            Assert.Equal(2L, ChronosTestDb.Exec("SELECT COUNT(*) FROM istzeiten WHERE MitarbeiterID=2 AND Beginn BETWEEN '2030-01-07' AND '2030-01-08'"))
        Finally
            ChronosTestDb.Exec("DELETE FROM istzeiten WHERE MitarbeiterID=2 AND Beginn BETWEEN '2030-01-07' AND '2030-01-08'")
        End Try
    End Sub

End Class
