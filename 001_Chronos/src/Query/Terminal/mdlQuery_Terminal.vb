' Wraps the time-terminal database commands: each public function builds a DBCommand from a fixed
' CSQLCmd.Terminal statement, binds its parameters and runs it through DBActions, returning a
' scalar, a row count, a DataTable or a typed list mapped from one. Day ranges are mostly bound as
' text running from 00:00:00 of the first day to 23:59:59 of the last, so both end days are
' included in full. EchtzeitImport holds one paired come/go booking during import:
' DoRoundingOperations snaps its times to shift lines or a minute grid, then DoPostOperations
' picks the job, recomputes the hours through a KVItem and sets the automatic pause. Both steps
' read a PostOperations snapshot built by PostOperations.Load from the company row and company
' settings. SetISTZeit_ManuallyDto carries one resulting actual-time row and writes it through
' SetISTZeit_Manually.
Imports MySql.Data.MySqlClient
Imports Base
Imports Base.Extensions
Imports DBCommand = Base.Database.DBCommand
Imports DBDataType = Base.Database.DBDataType
Imports Chronos.Query
Imports Chronos.FillCB
Imports Chronos.Turnus

Namespace Query.Terminal
''' <summary>
''' Module members are shared and callable without qualification inside the namespace, which is how
''' EchtzeitImport reaches DelEchtzeitBuchung directly.
''' </summary>
Module mdlQuery_Terminal

#Region "Global Functions"

    ''' <summary>
    ''' Gibt den Istgrund anhand des übergebenen Zeichens zurück.
    ''' </summary>
    ''' <param name="FirmaID">Primärschlüssel der Firma der der abzufragende Grund zugeordnet ist</param>
    ''' <param name="strZeichen">Zeichen des abzufragenden Gründes</param>
    ''' <returns>Integer, Primärschlüssel aus der Tabelle tblIstGruende</returns>
    Public Function GetISTGrundFromZeichen(FirmaID As Integer, strZeichen As String) As Integer
        ' Starts at 0, and 0 is returned as is if the scalar call leaves the variable unchanged.
        Dim rId As Integer = 0
        ' The Using block disposes the command as soon as the scalar has been read, so nothing
        ' outlives the call.
        Using myCMD As DBCommand = New DBCommand(Chronos.CSQLCmd.Terminal.GetISTGrundFromZeichen, Database.Database.Connection)
            myCMD.AddParameter("@FirmaID", DBDataType.int, FirmaID)
            myCMD.AddParameter("@Zeichen", DBDataType.varchar, strZeichen)

            ' Each call in this module passes its own method name, read through reflection, so
            ' renaming a method changes the text DBActions receives.
            DBActions.ExecScalarAsync(myCMD, rId, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using
        Return rId
    End Function

    ''' <summary>
    ''' Returns the Boolean result of ExecNonQueryAsync directly; no row count comes back to the
    ''' caller.
    ''' </summary>
    Public Function SetTurnusClosed(intTurnusID As Integer) As Boolean
        Using myCMD As New DBCommand(CSQLCmd.Terminal.SetTurnusClosed, Database.Database.Connection)
            myCMD.AddParameter("@TurnusID", DBDataType.int, intTurnusID)

            Return DBActions.ExecNonQueryAsync(myCMD, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

    End Function

    Public Function GetISTZeitenBetweenDates(intUserID As Integer, start As Date, ende As Date) As DataTable

        ' Starts from an empty table whose schema comes from NewDT, so the reader fills predefined
        ' columns instead of inferring them.
        Dim dt As DataTable = NewDT.Terminal.mdlNewDT_Terminal.GetISTZeitenBetweenDates

        Using myCMD As New DBCommand(CSQLCmd.Terminal.GetISTZeitenBetweenDates, Database.Database.Connection)
            myCMD.AddParameter("MitarbeiterID", DBDataType.int, intUserID)
            ' Only the date part is kept and a fixed time is appended, so a start of 14:30 on some
            ' day becomes that day's 00:00:00 and the end becomes 23:59:59, making both end days
            ' inclusive.
            myCMD.AddParameter("Beginn_Start", DBDataType.varchar, start.Date.ToString("yyyy-MM-dd") & " 00:00:00")
            myCMD.AddParameter("Beginn_Ende", DBDataType.varchar, ende.Date.ToString("yyyy-MM-dd") & " 23:59:59")

            DBActions.ExecReaderAsync(myCMD, dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return dt
    End Function

    ''' <summary>
    ''' Returns the number of rows affected, or 0 if the call leaves the counter unchanged.
    ''' </summary>
    Public Function DelISTZeitenBetweenDates(intUID As Integer, dBeginn As Date, dEnde As Date, strAktion As String) As Integer
        Dim RowsEffected As Integer = 0

        Using myCMD As New DBCommand(CSQLCmd.Terminal.DelISTZeitenBetweenDates, Database.Database.Connection)
            myCMD.AddParameter("MitarbeiterID", DBDataType.int, intUID)
            ' No .Date is applied here, but the format string drops the time anyway, so the bounds
            ' match those of GetISTZeitenBetweenDates.
            myCMD.AddParameter("Beginn_Start", DBDataType.varchar, dBeginn.ToString("yyyy-MM-dd") & " 00:00:00")
            myCMD.AddParameter("Beginn_Ende", DBDataType.varchar, dEnde.ToString("yyyy-MM-dd") & " 23:59:59")
            ' Records the logged-in user's first and last name, joined by a space, as the editor
            ' of the deletion.
            myCMD.AddParameter("Bearbeiter", DBDataType.varchar, CurrentUser.Firstname & " " & CurrentUser.Lastname)
            myCMD.AddParameter("Aktion", DBDataType.varchar, strAktion)

            DBActions.ExecNonQueryAsync(myCMD, RowsEffected, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return RowsEffected
    End Function

    Public Function GetISTZeitenBetweenDatesCompany(CompanyID As Integer, dTurnusStart As Date, dTurnusEnde As Date) As DataTable
        ' The columns are declared here rather than taken from NewDT.
        Dim dt As New DataTable()

        ' The column order matches the indices of enGetISTZeitenBetweenDatesCompany (ID = 0 up to
        ' Status = 14), so adding or moving a column here means updating that enum too.
        With dt.Columns
            .Add("ID", GetType(Integer))
            .Add("MitarbeiterID", GetType(Integer))
            .Add("LZ50", GetType(Double))
            .Add("LZ75", GetType(Double))
            .Add("LZ100", GetType(Double))
            .Add("ISTZeit", GetType(Double))
            .Add("Kommt", GetType(Date))
            .Add("Geht", GetType(Date))
            .Add("Beginn", GetType(Date))
            .Add("Ende", GetType(Date))
            .Add("TaetigkeitID", GetType(Integer))
            .Add("MABestaetigt", GetType(Date))
            .Add("ChefBestaetigt", GetType(Date))
            .Add("GrundID", GetType(Integer))
            .Add("Status", GetType(Integer))
        End With

        Using myCMD As New DBCommand(CSQLCmd.Terminal.GetISTZeitenBetweenDatesCompany, Database.Database.Connection)
            myCMD.AddParameter("CompanyID", DBDataType.int, CompanyID)
            myCMD.AddParameter("Beginn_Start", DBDataType.varchar, dTurnusStart.Date.ToString("yyyy-MM-dd") & " 00:00:00")
            myCMD.AddParameter("Beginn_Ende", DBDataType.varchar, dTurnusEnde.Date.ToString("yyyy-MM-dd") & " 23:59:59")

            DBActions.ExecReaderAsync(myCMD, dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return dt
    End Function

    ''' <summary>
    ''' Holds one day of the terminal overview; each property mirrors one column of the table built
    ''' in GetZeitterminalV2.
    ''' </summary>
    Public Class GetZeitterminalV2Result
        Public Property Tagesdatum As Date
        Public Property TurnusID As Integer
        Public Property Turnus_Beginn As Date
        Public Property Turnus_Ende As Date
        Public Property Turnuszeit As String
        Public Property Abwesenheitname As String
        Public Property TurAbw_Zeiten As String
        Public Property ISTZeiten As String
        Public Property DevRepZeiten As String
        Public Property Feiertagname As String
        Public Property KVItem As Integer
        Public Property IsNachtdienst As Boolean
    End Class

    Public Function GetZeitterminalV2(intUserID As Integer, dZeitterminalStart As Date, dZeitterminalEnde As Date) As List(Of GetZeitterminalV2Result)
        Dim dt As New DataTable
        With dt.Columns
            .Add("Tagesdatum", GetType(Date))
            .Add("TurnusID", GetType(Integer))
            .Add("Turnus_Beginn", GetType(Date))
            .Add("Turnus_Ende", GetType(Date))
            .Add("Turnuszeit", GetType(String))
            .Add("Abwesenheitname", GetType(String))
            .Add("TurAbw_Zeiten", GetType(String))
            .Add("ISTZeiten", GetType(String))
            .Add("DevRepZeiten", GetType(String))
            .Add("Feiertagname", GetType(String))
            .Add("KVItem", GetType(Integer))
            ' IsNachtdienst arrives as an Integer column and is turned into a Boolean only when
            ' the rows are mapped below.
            .Add("IsNachtdienst", GetType(Integer))
        End With

        Using myCMD As New DBCommand(CSQLCmd.Terminal.GetZeitterminalV2, Database.Database.Connection)
            myCMD.AddParameter("@MitarbeiterID", DBDataType.int, intUserID)
            myCMD.AddParameter("@Beginn", DBDataType.varchar, dZeitterminalStart.Date.ToString("yyyy-MM-dd") & " 00:00:00")
            myCMD.AddParameter("@Ende", DBDataType.varchar, dZeitterminalEnde.Date.ToString("yyyy-MM-dd") & " 23:59:59")
            DBActions.ExecReaderAsync(myCMD, dt, Reflection.MethodBase.GetCurrentMethod.Name)

            ' Rows are mapped inside the Using block, after the reader has filled dt.
            Dim res As New List(Of GetZeitterminalV2Result)
            For Each dRow As DataRow In dt.Rows
                ' The Date and Integer columns are assigned straight from the row, so they must
                ' not be DBNull, because converting DBNull to a Date or Integer throws. The String
                ' columns go through ToString, which turns DBNull into an empty string.
                ' IsNachtdienst is true only for the value 1.
                res.Add(
                    New GetZeitterminalV2Result With {
                        .Tagesdatum = dRow("Tagesdatum"),
                        .TurnusID = dRow("TurnusID"),
                        .Turnus_Beginn = dRow("Turnus_Beginn"),
                        .Turnus_Ende = dRow("Turnus_Ende"),
                        .Turnuszeit = dRow("Turnuszeit").ToString,
                        .Abwesenheitname = dRow("Abwesenheitname").ToString,
                        .TurAbw_Zeiten = dRow("TurAbw_Zeiten").ToString,
                        .ISTZeiten = dRow("ISTZeiten").ToString,
                        .DevRepZeiten = dRow("DevRepZeiten").ToString,
                        .Feiertagname = dRow("Feiertagname").ToString,
                        .KVItem = dRow("KVItem"),
                        .IsNachtdienst = CInt(dRow("IsNachtdienst")) = 1
                    })
            Next
            Return res
        End Using


    End Function
    ''' <summary>
    ''' Carries one actual-time row for saving. It is built either empty or from an EchtzeitImport,
    ''' can be recalculated through UpdateByKV and is written by Save.
    ''' </summary>
    Public Class SetISTZeit_ManuallyDto
        Public Property ID As Integer
        Public Property KVItem As Integer
        Public Property MitarbeiterID As Integer
        Public Property LZ50 As Double
        Public Property LZ75 As Double
        Public Property LZ100 As Double
        Public Property IstZeit As Double
        Public Property Beginn As Date
        Public Property Ende As Date
        Public Property TaetigkeitId As Integer
        Public Property GrundId As Enums.GrundID
        Public Property Sts As Status.ISTZeitStatus
        Public Property Kommt As Date
        Public Property Geht As Date

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Imported rows always get reason Anwesend and status Imported. All four times come from
        ''' the Display properties, which add the booking's Datum to each TimeSpan.
        ''' </summary>
        Public Sub New(item As EchtzeitImport)
            ' With no shift, the ?. yields a Nothing Integer?, which If(..., 0) turns into 0.
            KVItem = If(item.Turnus?.KVItemID, 0)
            MitarbeiterID = item.UserId
            LZ50 = item.LZ50
            LZ75 = item.LZ75
            LZ100 = item.LZ100
            IstZeit = item.SZ
            Beginn = item.BeginnDisplay
            Ende = item.EndeDisplay
            TaetigkeitId = item.TaetigkeitId
            GrundId = Enums.GrundID.Anwesend
            Sts = Status.ISTZeitStatus.Imported
            Kommt = item.KommtDisplay
            Geht = item.GehtDisplay
        End Sub

        ''' <summary>
        ''' The copy gets ID 0 so that it does not carry the source row's key; every other value is
        ''' copied over one for one.
        ''' </summary>
        Public Function Copy() As SetISTZeit_ManuallyDto
            Return New SetISTZeit_ManuallyDto With {
                .ID = 0,
                .KVItem = KVItem,
                .MitarbeiterID = MitarbeiterID,
                .LZ50 = LZ50,
                .LZ75 = LZ75,
                .LZ100 = LZ100,
                .IstZeit = IstZeit,
                .Beginn = Beginn,
                .Ende = Ende,
                .TaetigkeitId = TaetigkeitId,
                .GrundId = GrundId,
                .Sts = Sts,
                .Kommt = Kommt,
                .Geht = Geht
           }

        End Function

        ''' <summary>
        ''' Speichert die Echtzeitbuchung in der Datenbank
        ''' </summary>
        Public Function Save() As Boolean
            ' Any returned ID above -1 counts as success, so a returned 0 also yields True.
            Return SetISTZeit_Manually(ID, MitarbeiterID, LZ50, LZ75, LZ100, IstZeit, Beginn, Ende, TaetigkeitId, GrundId, Sts, Kommt, Geht) > -1
        End Function

        ''' <summary>
        ''' Recomputes hours for this row's own Beginn and Ende with the job looked up by
        ''' TaetigkeitId.
        ''' </summary>
        Public Sub UpdateByKV(kv As KVItem, jobs As JobCollection)
            ' Writes this row's KVItem into the passed kv object, which changes the caller's
            ' instance before CheckForLZ runs.
            kv.KVID = KVItem

            Dim kvCalc = kv.CheckForLZ(Beginn, Ende, jobs.ById(TaetigkeitId))
            ' A non-positive SZ clears all four hour values, so no LZ surcharge survives without
            ' base hours.
            If kvCalc.SZ > 0 Then
                IstZeit = kvCalc.SZ
                LZ50 = kvCalc.LZ50
                LZ75 = kvCalc.LZ75
                LZ100 = kvCalc.LZ100
            Else
                IstZeit = 0
                LZ50 = 0
                LZ75 = 0
                LZ100 = 0
            End If

        End Sub

    End Class

    ''' <summary>
    ''' Writes one actual-time row and returns the scalar the statement yields, or 0 if the call
    ''' leaves it unchanged. Callers such as Save treat a value above -1 as success.
    ''' </summary>
    Public Function SetISTZeit_Manually(
       ByVal intID As Integer,
       ByVal MitarbeiterID As Integer,
       ByVal dblLZ50 As Double,
       ByVal dblLZ75 As Double,
       ByVal dblLZ100 As Double,
       ByVal dblIstZeit As Double,
       ByVal dBeginn As Date,
       ByVal dEnde As Date,
       ByVal intTaetigkeit As Integer,
       ByVal Grund As Enums.GrundID,
       Sts As Status.ISTZeitStatus,
       Optional dKommt As Date = #1/1/1900#,
       Optional dGeht As Date = #1/1/1900#) As Integer

        Dim ID As Integer = 0

        Using myCMD As New DBCommand(CSQLCmd.Terminal.SetISTZeit_Manually, Database.Database.Connection)
            myCMD.AddParameter("ID", DBDataType.int, intID)
            myCMD.AddParameter("MitarbeiterID", DBDataType.int, MitarbeiterID)
            myCMD.AddParameter("LZ50", DBDataType.dblFloat, dblLZ50)
            myCMD.AddParameter("LZ75", DBDataType.dblFloat, dblLZ75)
            myCMD.AddParameter("LZ100", DBDataType.dblFloat, dblLZ100)
            myCMD.AddParameter("IstZeit", DBDataType.dblFloat, dblIstZeit)
            myCMD.AddParameter("Kommt", DBDataType.dtzTimeStamp, dKommt)
            myCMD.AddParameter("Beginn", DBDataType.dtzTimeStamp, dBeginn)
            myCMD.AddParameter("Geht", DBDataType.dtzTimeStamp, dGeht)
            myCMD.AddParameter("Ende", DBDataType.dtzTimeStamp, dEnde)
            ' For any reason whose numeric value is above 1, the job is stored as 0, so only those
            ' reasons keep the given job.
            myCMD.AddParameter("TaetigkeitID", DBDataType.int, If(Grund > 1, 0, intTaetigkeit))
            ' The employee-confirmed stamp is always the current local time at the moment of
            ' saving, not a value taken from the caller.
            myCMD.AddParameter("MABestaetigt", DBDataType.dtzTimeStamp, Now)
            ' A reason of 0 is replaced by Anwesend, so a default enum value never reaches the
            ' table.
            myCMD.AddParameter("GrundID", DBDataType.int, If(Grund = 0, Enums.GrundID.Anwesend, Grund))
            myCMD.AddParameter("Status", DBDataType.int, Sts)
            DBActions.ExecScalarAsync(myCMD, ID, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return ID
    End Function

    ''' <summary>
    ''' Holt die Einträge der Turnusabwesenheiten als Istzeit am übergebenen Datum.
    ''' </summary>
    ''' <param name="MitarbeiterID">PS des Mitarbeiters</param>
    ''' <param name="dCurrentDate">Tagesdatum</param>
    ''' <returns>ID des geschriebenen Datensatzes</returns>
    Public Function SetISTZeit_FromTurAbw_OnDay(MitarbeiterID As Integer, dCurrentDate As Date, Optional Sts As Status.ISTZeitStatus = Status.ISTZeitStatus.editOK_User) As Integer
        ' Whatever ExecNonQueryAsync writes into ID is returned; it starts at 0.
        Dim ID As Integer = 0

        Using myCMD As New DBCommand(CSQLCmd.Terminal.SetISTZeit_FromTurAbw_OnDay, Database.Database.Connection)
            myCMD.AddParameter("@MitarbeiterID", DBDataType.int, MitarbeiterID)
            ' Only the date part is bound, so any time on the passed date selects the same day.
            myCMD.AddParameter("@CurrentDate", DBDataType.dtzTimeStamp, dCurrentDate.Date)
            myCMD.AddParameter("@Status", DBDataType.int, Sts)

            DBActions.ExecNonQueryAsync(myCMD, ID, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return ID
    End Function


    ''' <summary>
    ''' Holt den Sollturnus eine Mitarbeiters zuzüglich der Turnusabweichungen und gibt die diese zusammmengefasst als Sollturnus je Tag zurück
    ''' </summary>
    ''' <param name="intUserID">Int32: PS des Mitarbeiters</param>
    ''' <param name="dCurrentDate">Date: Tagesdatum</param>
    ''' <returns>Eine DataTable mit Turnus- und Turnusabweichungen.</returns>
    Public Function Get_Soll_SollAbw_OnDay(intUserID As Integer, dCurrentDate As Date) As DataTable

        ' The result schema comes from NewDT; the column positions are listed by
        ' enGet_Soll_SollAbw_OnDay.
        Dim dt As DataTable = NewDT.Terminal.mdlNewDT_Terminal.Get_Soll_SollAbw_OnDay

        Using myCMD As New DBCommand(CSQLCmd.Terminal.Get_Soll_SollAbw_OnDay, Database.Database.Connection)
            myCMD.AddParameter("MitarbeiterID", DBDataType.int, intUserID)
            ' Only the date part is bound, as a timestamp.
            myCMD.AddParameter("CurrentDate", DBDataType.dtzTimeStamp, dCurrentDate.Date)

            DBActions.ExecReaderAsync(myCMD, dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return dt
    End Function

    Public Function GetIstByJob_Count(JobID As Integer) As Integer
        ' Yields the count from the scalar query, or 0 if it leaves ret unchanged, which callers
        ' can read as "no actual times use this job".
        Dim ret As Integer = 0

        Using myCMD As New DBCommand(CSQLCmd.Terminal.GetIstByJob_Count, Database.Database.Connection)
            myCMD.AddParameter("@JobID", DBDataType.int, JobID)
            DBActions.ExecScalarAsync(myCMD, ret, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using
        Return ret
    End Function

    ''' <summary>
    ''' Schreibt eine neue Echtzeitbuchung
    ''' </summary>
    ''' <param name="UserID">Primärschlüssel des Buchenden</param>
    ''' <param name="dTimeStamp">Zeistempel der Buchung</param>
    ''' <param name="enKoGe">Kommt / Geht</param>
    ''' <param name="Grund">Grund der Buchung (optional)</param>
    Public Function SetEchtzeitBuchung(UserID As Integer, dTimeStamp As DateTime, Optional enKoGe As KoGe = mdlQuery_Terminal.KoGe.unbekannt, Optional Grund As Enums.GrundID = Enums.GrundID.Anwesend) As Integer
        ' The booking defaults to KoGe.unbekannt and reason Anwesend when the caller omits them.
        Dim rID As Integer = 0

        Using myCMD As DBCommand = New DBCommand(Chronos.CSQLCmd.Terminal.SetEchtzeitBuchung, Database.Database.Connection)
            myCMD.AddParameter("@MitarbeiterID", DBDataType.int, UserID)
            myCMD.AddParameter("@Zeitstempel", DBDataType.dtzTimeStamp, dTimeStamp)
            myCMD.AddParameter("@KoGe", DBDataType.int, enKoGe)
            myCMD.AddParameter("@GrundID", DBDataType.int, Grund)
            ' Stores the machine name followed by the application name and its version without the
            ' revision in brackets, which identifies the station that wrote the booking.
            myCMD.AddParameter("@Hostname", DBDataType.varchar, $"{System.Net.Dns.GetHostName()} [{CurrentApplication.Name()} V{Base.Updater.Updater.CurrentVersion.ToStringWithOutRev}]")
            ' Stores the local IP address from the Computer helper as text next to the host name.
            myCMD.AddParameter("@LocalIP", DBDataType.varchar, Computer.Computer.LocalIP.ToString())

            DBActions.ExecNonQueryAsync(myCMD, rID, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using
        Return rID

    End Function

    ''' <summary>
    ''' Schreibt eine neue Echtzeitbuchung mit der ExternenMitarbeiterID
    ''' </summary>
    ''' <param name="FirmaToken">Der Firmentoken</param>
    ''' <param name="ExtUserID">Externe UserID</param>
    ''' <param name="dTimeStamp">Zeitstempel der Buchung</param>
    ''' <param name="enKoGe">Kommt / Geht</param>
    ''' <param name="Grund">Grund der Buchung (optional)</param>
    ''' <returns>Anzahl erzeugte Datensätze</returns>
    Public Function SetExtEchtzeitBuchung(FirmaToken As String, ExtUserID As Integer, dTimeStamp As DateTime, Optional enKoGe As KoGe = mdlQuery_Terminal.KoGe.unbekannt, Optional Grund As Enums.GrundID = Enums.GrundID.Anwesend) As Integer
        ' Same as SetEchtzeitBuchung, but the employee is identified by company token plus
        ' external ID instead of the internal key.
        Dim rID As Integer = 0

        Using myCMD As DBCommand = New DBCommand(Chronos.CSQLCmd.Terminal.SetExtEchtzeitBuchung, Database.Database.Connection)
            myCMD.AddParameter("@FirmaToken", DBDataType.varchar, FirmaToken)
            myCMD.AddParameter("@ExtMitarbeiterID", DBDataType.int, ExtUserID)
            myCMD.AddParameter("@Zeitstempel", DBDataType.dtzTimeStamp, dTimeStamp)
            myCMD.AddParameter("@KoGe", DBDataType.int, enKoGe)
            myCMD.AddParameter("@GrundID", DBDataType.int, Grund)
            ' Host and IP are recorded in the same format as for internal bookings.
            myCMD.AddParameter("@Hostname", DBDataType.varchar, $"{System.Net.Dns.GetHostName()} [{CurrentApplication.Name()} V{Base.Updater.Updater.CurrentVersion.ToStringWithOutRev}]")
            myCMD.AddParameter("@LocalIP", DBDataType.varchar, Computer.Computer.LocalIP.ToString())

            DBActions.ExecNonQueryAsync(myCMD, rID, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using
        Return rID

    End Function

    ''' <summary>
    ''' Löscht eine uunverarbeitete Echtzeitbuchung. Sollte noch eine Aktion folgen, wird diese ebenfalls mit dem Status "Selected" geliefert.
    ''' </summary>
    ''' <param name="intID">Int32: PS der Echtzeitbuchung</param>
    ''' <returns>Die Anzahl der erfassten Datensätze</returns>
    Public Function DelEchtzeitBuchung(intID As Integer, Sts As Status.Import) As Integer
        ' Returns the affected-row count, or 0 if the call leaves it unchanged.
        Dim RowsEffected As Integer = 0

        Using myCMD As New DBCommand(CSQLCmd.Terminal.DelEchtzeitBuchung, Database.Database.Connection)
            myCMD.AddParameter("@ID", DBDataType.int, intID)
            ' The status value is passed to the statement along with the ID; the statement decides
            ' how it is applied.
            myCMD.AddParameter("@Status", DBDataType.int, Sts)
            DBActions.ExecNonQueryAsync(myCMD, RowsEffected, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return RowsEffected
    End Function

    ''' <summary>
    ''' Gibt das letzte Kommt- Gehtereignis eines Mitarbeiters zurück. Bei mehr als 2 Buchungen von der Mitarbeiter noch im Kalendertag, wird die letzte Buchung geliefert.
    ''' </summary>
    ''' <param name="intMitarbeiterID">PS des Mitarbeiters</param>
    ''' <returns>Kommt = 1, Geht = 2. Keine Buchung = 0" in der Datenbank in "Arbeitszeiten"."Zeiterfassung" bei Status.ImportUnverarbeitet oder Import</returns>
    Public Function GetLastKoGe(intMitarbeiterID As Integer) As KoGe
        ' The scalar is read into an Integer and returned as KoGe, so 0, 1 and 2 map onto
        ' unbekannt, kommt and geht.
        Dim res As Integer = 0

        Using myCMD As New DBCommand(Chronos.CSQLCmd.Terminal.GetLastKoGe, Database.Database.Connection)

            myCMD.AddParameter("@MitarbeiterID", DBDataType.int, intMitarbeiterID)
            DBActions.ExecScalarAsync(myCMD, res, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using
        Return res
    End Function

    ''' <summary>
    ''' Holt das archiv
    ''' </summary>
    ''' <param name="intFirmaID">PS der Firma</param>
    ''' <returns>Mitarbeiter PS, Firma Ps, Anzahl der Datensätze, von, bis</returns>
    Public Function GetImportArchive(intFirmaID As Integer) As DataTable

        ' The schema comes from NewDT; enGetImportArchive lists its first column positions.
        Dim dt As DataTable = NewDT.Terminal.mdlNewDT_Terminal.GetImportArchive

        Using myCMD As New DBCommand(CSQLCmd.Terminal.GetImportArchive, Database.Database.Connection)

            myCMD.AddParameter("FirmaID", DBDataType.int, intFirmaID)
            DBActions.ExecReaderAsync(myCMD, dt, Reflection.MethodBase.GetCurrentMethod.Name)

        End Using

        Return dt
    End Function

    ''' <summary>
    ''' Unlike the text bounds used elsewhere, both bounds pass through DateTimeExtensions helpers
    ''' and are bound as timestamps.
    ''' </summary>
    Public Sub RestoreFromImportArchive(userId As Integer, beginn As DateTime, ende As DateTime)
        Using myCMD As New DBCommand(CSQLCmd.Terminal.RestoreImportArchive, Database.Database.Connection)
            myCMD.AddParameter("Userid", DBDataType.int, userId)
            myCMD.AddParameter("Beginn", DBDataType.dtzTimeStamp, DateTimeExtensions.ToStartOfDay(beginn))
            myCMD.AddParameter("Ende", DBDataType.dtzTimeStamp, DateTimeExtensions.ToEndOfDay(ende))

            DBActions.ExecNonQueryAsync(myCMD, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using
    End Sub

    ''' <summary>
    ''' Holt alle Importdatensätze eine Firma
    ''' </summary>
    ''' <param name="intFirmaID">PS der Firma</param>
    ''' <returns>Alle Importdatensätze einer Firma</returns>
    Public Function GetImport(intFirmaID As Integer) As SortableBindingList(Of EchtzeitImport)

        ' The reader fills a NewDT-defined table, which is then converted into EchtzeitImport
        ' objects.
        Dim dt As DataTable = NewDT.Terminal.mdlNewDT_Terminal.GetImport

        Using myCMD As New DBCommand(CSQLCmd.Terminal.GetImport, Database.Database.Connection)
            myCMD.AddParameter("FirmaID", DBDataType.int, intFirmaID)
            DBActions.ExecReaderAsync(myCMD, dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        ' Each row becomes an EchtzeitImport through the extension, and the result is returned as
        ' a sortable binding list.
        Return dt.ToSortableBindingListOfClass(Of EchtzeitImport)

    End Function

    ''' <summary>
    ''' Maps each user to whether they are present today, according to the Anwesend column.
    ''' </summary>
    Public Function GetTodaysBookings(intFirmaID As Integer) As Dictionary(Of Integer, Boolean)
        Dim dt As New DataTable
        With dt
            .Columns.Add("UserId", GetType(Integer))
            .Columns.Add("Anwesend", GetType(Integer))
        End With

        Using myCMD As New DBCommand(CSQLCmd.Terminal.GetTodaysBookings, Database.Database.Connection)
            myCMD.AddParameter("FirmaID", DBDataType.int, intFirmaID)
            DBActions.ExecReaderAsync(myCMD, dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Dim res As New Dictionary(Of Integer, Boolean)
        ' An empty result gives an empty dictionary, not Nothing.
        If dt.HasRows Then
            For Each dRow As DataRow In dt.Rows
                ' Dictionary.Add throws on a repeated UserId, so the statement must return at most
                ' one row per user. Anwesend = 1 means present.
                res.Add(dRow("UserId"), CInt(dRow("Anwesend")) = 1)
            Next
        End If

        Return res

    End Function

    ''' <summary>
    ''' Holt alle Anomalien der Echtzeitbuchungen einer Firma
    ''' </summary>
    ''' <param name="intFirmaID">PS der Firma</param>
    Public Function GetAnomalies(intFirmaID As Integer) As SortableBindingList(Of EchtzeitAnomalie)

        ' Same pattern as GetImport, mapped to EchtzeitAnomalie.
        Dim dt As DataTable = NewDT.Terminal.mdlNewDT_Terminal.GetAnomalies

        Using myCMD As New DBCommand(CSQLCmd.Terminal.GetAnomalies, Database.Database.Connection)
            myCMD.AddParameter("FirmaID", DBDataType.int, intFirmaID)
            DBActions.ExecReaderAsync(myCMD, dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return dt.ToSortableBindingListOfClass(Of EchtzeitAnomalie)

    End Function

    ''' <summary>
    ''' Holt alle nicht zugeordneten Echtzeitbuchungen einer Firma
    ''' </summary>
    ''' <param name="intFirmaID">PS der Firma</param>
    ''' <returns>Alle nicht zugeordneten Echtzeitbuchungen einer Firma</returns>
    Public Function GetUnallocated(intFirmaID As Integer) As SortableBindingList(Of EchtzeitUnallocated)

        ' Same pattern as GetImport, mapped to EchtzeitUnallocated.
        Dim dt As DataTable = NewDT.Terminal.mdlNewDT_Terminal.GetUnallocated

        Using myCMD As New DBCommand(CSQLCmd.Terminal.GetUnallocated, Database.Database.Connection)
            myCMD.AddParameter("FirmaID", DBDataType.int, intFirmaID)
            DBActions.ExecReaderAsync(myCMD, dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return dt.ToSortableBindingListOfClass(Of EchtzeitUnallocated)

    End Function

    ''' <summary>
    ''' Holt die Ganztagabwesenheiten zwischen den mitgegebenen Daten beider Gültigkeiten (nach Einstellungen der Firma) plus der Austritte und gibt diese als Liste zurück
    ''' </summary>
    ''' <param name="CompanyID">Int32: PS der firma</param>
    ''' <returns>Liste mit Benutzerdaten sowie dem Datum der Ganztagsabwesenheit</returns>
    Public Function GetBookWholeDayList(CompanyID As Integer) As List(Of TimeWalker.AutoBook.AutoBookUserData)
        ' One row per user and absence date, which is folded below into one AutoBookUserData per
        ' user.
        Dim dt As New DataTable

        dt.Columns.Add("UserID", GetType(Integer))
        dt.Columns.Add("Nachname", GetType(String))
        dt.Columns.Add("Vorname", GetType(String))
        dt.Columns.Add("FunktionID", GetType(Integer))
        dt.Columns.Add("FunktionName", GetType(String))
        dt.Columns.Add("Datum", GetType(Date))
        dt.Columns.Add("Austritt", GetType(Date))

        Using myCMD As New DBCommand(CSQLCmd.Terminal.GetBookWholeDayList, Database.Database.Connection)
            myCMD.AddParameter("CompanyID", DBDataType.int, CompanyID)
            DBActions.ExecReaderAsync(myCMD, dt, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Dim ListResult As New List(Of TimeWalker.AutoBook.AutoBookUserData)

        If dt.HasRows Then
            For Each dRow As DataRow In dt.Rows
                ' DirectCast needs the stored values to already be Integer and Date, so DBNull in
                ' UserID or Datum throws here.
                Dim ID As Integer = DirectCast(dRow("UserID"), Integer)
                Dim DateAdded As Date = DirectCast(dRow("Datum"), Date)
                Dim UserIDFound As Boolean = False

                ' Scans the list built so far for the user; with users U1, U1, U2 in the rows, the
                ' second U1 row adds its date to the first entry and U2 gets a new one.
                For Each abdata As TimeWalker.AutoBook.AutoBookUserData In ListResult
                    If abdata.UserID = ID Then
                        abdata.Days.Add(DateAdded)
                        UserIDFound = True
                    End If
                Next

                ' The first row of a user creates the entry, passing the row date twice, and later
                ' rows only append to Days.
                If UserIDFound = False Then
                    ListResult.Add(New TimeWalker.AutoBook.AutoBookUserData(CompanyID, ID, dRow("Nachname").ToString, dRow("Vorname").ToString, DirectCast(dRow("FunktionId"), Integer), dRow("Funktionname").ToString, DateAdded, DateAdded, dRow("Austritt")))
                End If
            Next
        End If

        Return ListResult
    End Function

    Public Function DelEchtzeitBuchungenOnDate(UserID As Integer, Datum As Date, Sts As Status.Import) As Integer
        Dim rowsEffected As Integer = 0
        Using myCMD As New DBCommand(Chronos.CSQLCmd.Terminal.DelEchtzeitBuchungenOnDate, Database.Database.Connection)
            myCMD.AddParameter("@UserID", DBDataType.int, UserID)
            ' Bound as a pure date, so every booking on that calendar day is matched regardless of
            ' time.
            myCMD.AddParameter("@Date", DBDataType.dtzDate, Datum.Date)
            myCMD.AddParameter("@Status", DBDataType.int, Sts)

            DBActions.ExecNonQueryAsync(myCMD, rowsEffected, Reflection.MethodBase.GetCurrentMethod.Name)
        End Using

        Return rowsEffected
    End Function

#End Region

#Region "Classes, Enums..."

    ''' <summary>
    ''' Column positions of the table filled by GetISTZeitenBetweenDates, ID = 0 up to Status = 14.
    ''' </summary>
    Public Enum enGetISTZeitenBetweenDates
        ID = 0
        MitarbeiterID = 1
        LZ50 = 2
        LZ75 = 3
        LZ100 = 4
        ISTZeit = 5
        Kommt = 6
        Geht = 7
        Beginn = 8
        Ende = 9
        TaetigkeitID = 10
        MABestaetigt = 11
        ChefBestaetigt = 12
        GrundID = 13
        Status = 14
    End Enum

    ''' <summary>
    ''' Must stay in step with the column order declared in GetISTZeitenBetweenDatesCompany.
    ''' </summary>
    Public Enum enGetISTZeitenBetweenDatesCompany
        ID = 0
        MitarbeiterID = 1
        LZ50 = 2
        LZ75 = 3
        LZ100 = 4
        ISTZeit = 5
        Kommt = 6
        Geht = 7
        Beginn = 8
        Ende = 9
        TaetigkeitID = 10
        MABestaetigt = 11
        ChefBestaetigt = 12
        GrundID = 13
        Status = 14
    End Enum

    ''' <summary>
    '''Kommt, Geht
    ''' </summary>
    Public Enum KoGe
        ''' <summary>
        ''' These numeric values are what SetEchtzeitBuchung stores and what GetLastKoGe converts
        ''' back, so changing them breaks reading existing bookings.
        ''' </summary>
        unbekannt = 0
        kommt = 1
        geht = 2
    End Enum

    ''' <summary>
    ''' Snapshot of one company's rounding and pause settings, read by EchtzeitImport during
    ''' rounding and post-processing.
    ''' </summary>
    Friend Class PostOperations

        ''' <summary>
        ''' Tolerance windows around shift line starts and ends, used by RoundByTimeItems to snap
        ''' Beginn and Ende to the shift.
        ''' </summary>
        Friend TurnusPreCheckIn As TimeSpan 'Number(19),
        Friend TurnusPostCheckIn As TimeSpan 'Number(20),
        Friend TurnusPreCheckOut As TimeSpan 'Number(21),
        Friend TurnusPostCheckOut As TimeSpan 'Number(22),

        ''' <summary>
        ''' Its numeric value is used as the minute grid in DoRoundingOperations; a value of 0 or
        ''' less turns grid rounding off.
        ''' </summary>
        Friend RefPoint As enRefPoint = enRefPoint.None 'Number(17)
        ''' <summary>
        ''' Tolerances in minutes: PostCheck values allow rounding down to the previous grid mark,
        ''' PreCheck values allow rounding up to the next one.
        ''' </summary>
        Friend RefPointPreCheckIn As Int32 = 0 'Number(24),
        Friend RefPointPostCheckIn As Int32 = 0 'Number(25),
        Friend RefPointPreCheckOut As Int32 = 0 'Number(23),
        Friend RefPointPostCheckOut As Int32 = 0 'Number(26)

        Friend AnomalieFilter As Int32 = 0

        ''' <summary>
        ''' While active, a come or go time that falls between NoRoundFrom and NoRoundTo undoes any
        ''' rounding of that side.
        ''' </summary>
        Friend NoRoundActive As Boolean = False
        Friend NoRoundFrom As TimeSpan
        Friend NoRoundTo As TimeSpan

        ''' <summary>
        ''' Enables the pause taken from the gap between the first two shift or deviation lines.
        ''' </summary>
        Friend DynamicPause As Boolean

        ''' <summary>
        ''' Enable the 30-minute pause after 6 hours and the 45-minute pause after 9 hours, each
        ''' with its own tolerance.
        ''' </summary>
        Friend AutoCalcPause30 As Boolean
        Friend AutoCalcPauseToleranz30 As TimeSpan
        Friend AutoCalcPause45 As Boolean
        Friend AutoCalcPauseToleranz45 As TimeSpan

        ''' <summary>
        ''' Needs at least one row from GetFirma, since it reads row 0, and reads columns 19 to 22
        ''' by position as whole minutes.
        ''' </summary>
        Public Shared Function Load(companyId As Integer) As PostOperations
            Dim dfirmaeinstell = Query.Firma.mdlQuery_Firma.GetFirma(companyId)
            ' The rest comes from the company's settings entry, and the pause tolerances are
            ' converted from minutes to TimeSpan.
            Dim res As New PostOperations With {
                .TurnusPreCheckIn = TimeSpan.FromMinutes(CInt(dfirmaeinstell.Rows(0).Item(19))), 'Number(19)
                .TurnusPreCheckOut = TimeSpan.FromMinutes(CInt(dfirmaeinstell.Rows(0).Item(21))), 'Number(21)
                .TurnusPostCheckIn = TimeSpan.FromMinutes(CInt(dfirmaeinstell.Rows(0).Item(20))), 'Number(20)
                .TurnusPostCheckOut = TimeSpan.FromMinutes(CInt(dfirmaeinstell.Rows(0).Item(22))), 'Number(22)
                .RefPoint = Chronos.Settings.Settings.Companys(companyId).RefPoint,
                .RefPointPreCheckIn = Chronos.Settings.Settings.Companys(companyId).RefPoint_PreCheckIn,
                .RefPointPreCheckOut = Chronos.Settings.Settings.Companys(companyId).RefPoint_PreCheckOut,
                .RefPointPostCheckIn = Chronos.Settings.Settings.Companys(companyId).RefPoint_PostCheckIn,
                .RefPointPostCheckOut = Chronos.Settings.Settings.Companys(companyId).RefPoint_PostCheckOut,
                .AnomalieFilter = Chronos.Settings.Settings.Companys(companyId).AnomalieFilter,
                .NoRoundActive = Chronos.Settings.Settings.Companys(companyId).EZ_NoRound,
                .NoRoundFrom = Chronos.Settings.Settings.Companys(companyId).EZ_NoRoundFrom,
                .NoRoundTo = Chronos.Settings.Settings.Companys(companyId).EZ_NoRoundTo,
                .DynamicPause = Chronos.Settings.Settings.Companys(companyId).EZ_DynamicPause,
                .AutoCalcPause30 = Chronos.Settings.Settings.Companys(companyId).AutoCalcPause30,
                .AutoCalcPauseToleranz30 = TimeSpan.FromMinutes(Chronos.Settings.Settings.Companys(companyId).AutoCalcPauseToleranz30),
                .AutoCalcPause45 = Chronos.Settings.Settings.Companys(companyId).AutoCalcPause45,
                .AutoCalcPauseToleranz45 = TimeSpan.FromMinutes(Chronos.Settings.Settings.Companys(companyId).AutoCalcPauseToleranz45)
            }

            Return res
        End Function

    End Class

    ''' <summary>
    ''' One import candidate pairing a come booking (KoId) and a go booking (GeId); Kommt and Geht
    ''' keep the raw times, while Beginn and Ende hold the rounded ones.
    ''' </summary>
    Friend Class EchtzeitImport

        ''' <summary>
        ''' Set only by UpdateByKV; PauseNeeded refuses to run until it is True.
        ''' </summary>
        Private KVCalculated As Boolean = False

        Property KoId As Integer
        Property GeId As Integer
        Property UserId As Integer
        Property Nachname As String
        Property Vorname As String
        Property Datum As Date
        Property Kommt As TimeSpan
        ''' <summary>
        ''' Adds the raw come time to Datum to give a full timestamp; the other Display properties
        ''' work the same way.
        ''' </summary>
        Public ReadOnly Property KommtDisplay As Date
            Get
                Return Datum + Kommt
            End Get
        End Property

        Dim prv_Beginn As TimeSpan
        ''' <summary>
        ''' Setting Beginn goes through the BeginnEdit setter, which reparses the shortened text
        ''' back into prv_Beginn, so Beginn and BeginnEdit always agree.
        ''' </summary>
        Property Beginn As TimeSpan
            Get
                Return prv_Beginn
            End Get
            Set(value As TimeSpan)
                prv_Beginn = value
                BeginnEdit = prv_Beginn.ToString.ToTimeShort()
            End Set
        End Property
        Public ReadOnly Property BeginnDisplay As Date
            Get
                Return Datum + Beginn
            End Get
        End Property

        Dim prv_BeginnEdit As String
        Property BeginnEdit As String
            Get
                Return prv_BeginnEdit
            End Get
            Set(value As String)
                prv_BeginnEdit = value.ToTimeShort()
                ' The edit text plus ":00" must parse as a TimeSpan, or TimeSpan.Parse throws.
                prv_Beginn = TimeSpan.Parse(prv_BeginnEdit & ":00")
            End Set
        End Property

        Property RundungBeginn As RundungsArt
        Property Geht As TimeSpan
        Public ReadOnly Property GehtDisplay As Date
            Get
                Return Datum + Geht
            End Get
        End Property
        Dim prv_Ende As TimeSpan
        ''' <summary>
        ''' Unlike Beginn, this writes prv_EndeEdit directly, so prv_Ende keeps the value as given
        ''' and is not reparsed from the text.
        ''' </summary>
        Property Ende As TimeSpan
            Get
                Return prv_Ende
            End Get
            Set(value As TimeSpan)
                prv_Ende = value
                prv_EndeEdit = prv_Ende.ToString.ToTimeShort()
            End Set
        End Property
        Public ReadOnly Property EndeDisplay As Date
            Get
                Return Datum + Ende
            End Get
        End Property
        Dim prv_EndeEdit As String
        Property EndeEdit As String
            Get
                Return prv_EndeEdit
            End Get
            Set(value As String)
                prv_EndeEdit = value.ToTimeShort()
                ' Editing the text reparses it into prv_Ende, so a change through EndeEdit
                ' replaces the exact value.
                prv_Ende = TimeSpan.Parse(prv_EndeEdit & ":00")
            End Set
        End Property

        Property RundungEnde As RundungsArt
        Property SZ As Double

        Property TaetigkeitId As Integer
        Property CompanyStdTaetigkeitId As Integer
        Property Taetigkeit As Job
        Public ReadOnly Property TaetigkeitName As String
            Get
                ' Needs Taetigkeit to be set, which DoPostOperations does, or reading the name
                ' throws.
                Return Taetigkeit.Name
            End Get
        End Property

        ''' <summary>
        ''' Import oder Mitarbeitersichtung
        ''' </summary>
        Property Selected As Boolean

        Property LZ50 As Double
        Property LZ75 As Double
        Property LZ100 As Double

        ''' <summary>
        ''' When set, Deviation takes priority over Turnus for rounding, job choice and dynamic
        ''' pause.
        ''' </summary>
        Property Turnus As TurnusItem
        Property Deviation As Deviations.Deviation

        ''' <summary>
        ''' Both are written only by RefreshAutomPause.
        ''' </summary>
        Property AutomPause As PausenArt
        Property AutomPauseDuration As TimeSpan
        Public ReadOnly Property AutomPauseDurationInHours As Double
            Get
                Return AutomPauseDuration.TotalHours
            End Get
        End Property

        ''' <summary>
        ''' Returns 45, 30 or 0 minutes. Example: with both rules on and tolerances of 15 minutes,
        ''' 9h10m stays within the 45-minute tolerance, falls through to the 30-minute rule and gets
        ''' 30 minutes, while 9h20m gets 45 minutes.
        ''' </summary>
        Public Shared Function CalcPauseDuration(postOp As PostOperations, Beginn As TimeSpan, Ende As TimeSpan, myJob As Job) As TimeSpan
            ' A standby job never gets a pause; a Nothing job yields a Nothing Boolean, which the
            ' If treats as False.
            If myJob?.Bereitschaft Then
                Return TimeSpan.Zero
            End If

            Dim duration As TimeSpan = Ende - Beginn
            Dim _9Hours As TimeSpan = TimeSpan.FromHours(9)
            Dim _6Hours As TimeSpan = TimeSpan.FromHours(6)

            ' The 45-minute rule is checked first, so it wins whenever the duration exceeds 9
            ' hours plus its tolerance.
            If postOp.AutoCalcPause45 AndAlso duration > _9Hours Then
                If duration <= _9Hours + postOp.AutoCalcPauseToleranz45 Then
                    'ok
                Else
                    Return TimeSpan.FromMinutes(45)
                End If
            End If

            ' A duration of exactly 6 hours, or one within the tolerance above it, gets no pause.
            If postOp.AutoCalcPause30 AndAlso duration > _6Hours Then
                If duration <= _6Hours + postOp.AutoCalcPauseToleranz30 Then
                    'ok
                Else
                    Return TimeSpan.FromMinutes(30)
                End If
            End If

            Return TimeSpan.Zero

        End Function

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Recalculates SZ and the LZ shares for the booking's day through the KVItem of the shift,
        ''' falling back to KV ID 0 when there is no shift, and marks the booking as calculated.
        ''' </summary>
        Public Sub UpdateByKV(kv As KVItem)
            ' Writes the KV ID into the shared kv object, changing the caller's instance before
            ' CheckForLZ runs.
            kv.KVID = If(Turnus?.KVItemID, 0)

            ' Uses Datum.Date, so the times always count from midnight of the booking day.
            Dim kvCalc = kv.CheckForLZ(Datum.Date + Beginn, Datum.Date + Ende, Taetigkeit)
            If kvCalc.SZ > 0 Then
                SZ = kvCalc.SZ
                LZ50 = kvCalc.LZ50
                LZ75 = kvCalc.LZ75
                LZ100 = kvCalc.LZ100
            Else
                SZ = 0
                LZ50 = 0
                LZ75 = 0
                LZ100 = 0
            End If

            ' Set even when SZ comes out as zero, so PauseNeeded may run afterwards.
            KVCalculated = True
        End Sub

        ''' <summary>
        ''' A pause is needed only for non-standby jobs whose SZ reaches the limit checked by the
        ''' shared KVItem.IsMaxHourTillPause.
        ''' </summary>
        Public Function PauseNeeded() As Boolean

            ' Enforces the call order: UpdateByKV must run first so that SZ is current.
            If KVCalculated = False Then Throw New Exception($"{NameOf(PauseNeeded)}():Zuerst {NameOf(UpdateByKV)}() durchführen.")

            Dim isBereitschaft As Boolean = False
            If Taetigkeit IsNot Nothing Then
                isBereitschaft = Taetigkeit.Bereitschaft
            End If
            Return Not isBereitschaft AndAlso KVItem.IsMaxHourTillPause(SZ)
        End Function

        ''' <summary>
        ''' A key of 0 means that side has no booking, so only existing come and go rows are passed
        ''' on.
        ''' </summary>
        Public Sub DelEchtzeitBuchungen(sts As Status.Import)
            If KoId > 0 Then DelEchtzeitBuchung(KoId, sts)
            If GeId > 0 Then DelEchtzeitBuchung(GeId, sts)
        End Sub

        ''' <summary>
        ''' Order: snap to deviation or shift lines, then apply the no-round window, then grid
        ''' rounding for sides still unrounded, then keep Ende from falling before Beginn.
        ''' </summary>
        Public Sub DoRoundingOperations(postOp As PostOperations)
            ' Deviation lines take precedence; the shift is used only when there is no deviation.
            If Deviation IsNot Nothing Then
                RoundByTimeItems(postOp, Deviation.Lines, RundungsArt.Turnusabweichung)
            ElseIf Turnus IsNot Nothing Then
                Dim turnusLines = Turnus.GetTurnusLines(Datum)
                RoundByTimeItems(postOp, turnusLines, RundungsArt.Turnus)
            End If

            Dim doBeginn As Boolean = True
            Dim doEnde As Boolean = True

            ' Inside the window, a side already rounded gets its raw time back, and the side is
            ' marked Rundungspause so grid rounding skips it.
            If postOp.NoRoundActive Then
                If (Kommt.Between(postOp.NoRoundFrom, postOp.NoRoundTo)) Then
                    If RundungBeginn > RundungsArt.Keine Then Beginn = Kommt
                    RundungBeginn = RundungsArt.Rundungspause
                    doBeginn = False
                End If
                If (Geht.Between(postOp.NoRoundFrom, postOp.NoRoundTo)) Then
                    If RundungEnde > RundungsArt.Keine Then Ende = Geht
                    RundungEnde = RundungsArt.Rundungspause
                    doEnde = False
                End If
            End If

            ' Grid rounding only touches a side still marked Keine, i.e. one not snapped to a
            ' shift line and not paused.
            If postOp.RefPoint > 0 Then

                If doBeginn Then
                    If RundungBeginn = RundungsArt.Keine Then
                        Dim hour As Integer = Beginn.Hours
                        Dim minute As Integer = Beginn.Minutes
                        ' Example with a grid of 15: a Beginn of 07:53 gives remainder 8; with
                        ' PostCheckIn 5 it is not rounded down, and with PreCheckIn 10 the gap 15
                        ' - 8 = 7 rounds it up to 08:00.
                        Dim mod_minute As Integer = minute Mod postOp.RefPoint
                        If mod_minute > 0 Then
                            If mod_minute <= postOp.RefPointPostCheckIn Then
                                'runter
                                minute -= mod_minute
                            ElseIf postOp.RefPoint - mod_minute <= postOp.RefPointPreCheckIn Then
                                'rauf
                                minute += postOp.RefPoint - mod_minute
                                ' Carries a full hour over so that the rounded time stays a valid
                                ' hour and minute pair.
                                If minute = 60 Then
                                    minute = 0
                                    hour += 1
                                End If
                            End If
                            ' Whichever branch applies, or none, Beginn is rebuilt from whole
                            ' hours and minutes and marked Bezugspunkt.
                            Beginn = New TimeSpan(hour, minute, 0)
                            RundungBeginn = RundungsArt.Bezugspunkt
                        End If
                    End If
                End If

                If doEnde Then
                    If RundungEnde = RundungsArt.Keine Then
                        Dim hour As Integer = Ende.Hours
                        Dim minute As Integer = Ende.Minutes
                        ' Same grid logic for Ende. When rounding up reaches 60 minutes, the
                        ' TimeSpan constructor folds it into the next hour, so 16:58 on a grid of
                        ' 15 becomes 17:00.
                        Dim mod_minute As Integer = minute Mod postOp.RefPoint
                        If mod_minute > 0 Then
                            If mod_minute <= postOp.RefPointPostCheckOut Then
                                'runter 
                                minute -= mod_minute
                            ElseIf postOp.RefPoint - mod_minute <= postOp.RefPointPreCheckOut Then
                                'rauf
                                minute += postOp.RefPoint - mod_minute

                                If minute = 0 Then hour += 1
                            End If
                            Ende = New TimeSpan(hour, minute, 0)
                            RundungEnde = RundungsArt.Bezugspunkt
                        End If
                    End If
                End If
            End If

            ' Rounding can put Ende before Beginn; Ende is then set to Beginn, giving zero
            ' duration, and marked EndeVorBeginn.
            If Ende < Beginn Then
                Ende = Beginn
                RundungEnde = RundungsArt.EndeVorBeginn
            End If

        End Sub

        ''' <summary>
        ''' For each line, a Beginn inside the window from line start minus PreCheckIn to start plus
        ''' PostCheckIn is snapped to the line start, and Ende is handled the same way with the
        ''' CheckOut tolerances.
        ''' </summary>
        Private Sub RoundByTimeItems(postOp As PostOperations, timeItems As IEnumerable(Of ITimeItem), art As RundungsArt)

            If timeItems?.Any Then
                ' Every line is checked, so a later matching line overrides an earlier one, and
                ' the job taken is that of the last line that matched.
                For Each item In timeItems
                    Dim _preBegin As TimeSpan = item.Begin - postOp.TurnusPreCheckIn
                    Dim _postBegin As TimeSpan = item.Begin + postOp.TurnusPostCheckIn
                    ' Example: line start 08:00, PreCheckIn 10 and PostCheckIn 5 minutes: a Beginn
                    ' of 07:52 snaps to 08:00, while 08:06 stays as it is.
                    If Beginn.Between(item.Begin - postOp.TurnusPreCheckIn, item.Begin + postOp.TurnusPostCheckIn) Then
                        Beginn = item.Begin
                        TaetigkeitId = item.JobID
                        RundungBeginn = art
                    End If
                    If Ende.Between(item.End - postOp.TurnusPreCheckOut, item.End + postOp.TurnusPostCheckOut) Then
                        Ende = item.End
                        TaetigkeitId = item.JobID
                        RundungEnde = art
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Must run after DoRoundingOperations, since it uses the rounded Beginn and Ende and the
        ''' job that rounding may have set.
        ''' </summary>
        Public Sub DoPostOperations(postOp As PostOperations, myJobs As JobCollection, myKV As KVItem)
            ' When Deviation or Turnus is Nothing, ?. yields a Nothing Integer?, which If(..., 0)
            ' turns into 0 (assigned as it is, it would throw). The next fallback in the chain
            ' then applies, ending with the company default job.
            If TaetigkeitId = 0 Then TaetigkeitId = If(Deviation?.Lines.First.JobID, 0)
            If TaetigkeitId = 0 Then TaetigkeitId = If(Turnus?.GetTurnusLines(Datum).FirstOrDefault?.JobID, 0)
            If TaetigkeitId = 0 Then TaetigkeitId = CompanyStdTaetigkeitId

            ' The job is resolved before UpdateByKV, because both the hour calculation and the
            ' standby check read Taetigkeit.
            Taetigkeit = myJobs.ById(TaetigkeitId)
            ' UpdateByKV must come before RefreshAutomPause, whose PauseNeeded throws unless
            ' KVCalculated is set.
            UpdateByKV(myKV)
            RefreshAutomPause(postOp)
        End Sub

        ''' <summary>
        ''' Sets AutomPause and its duration: first the dynamic gap between the first two deviation
        ''' or shift lines, then the legal 30- or 45-minute rule if no dynamic pause applies.
        ''' </summary>
        Private Sub RefreshAutomPause(postOp As PostOperations)
            Dim pauseTime As TimeSpan = TimeSpan.Zero
            Dim pArt As PausenArt = PausenArt.keine
            If PauseNeeded() Then
                'dynamic check
                If postOp.DynamicPause Then
                    'mit Abweichung
                    If Deviation?.Lines.Count > 1 Then
                        ' The gap runs from the end of the first line to the start of the second,
                        ' e.g. 12:00 to 12:45 gives 45 minutes.
                        pauseTime = Deviation.Lines(1).Begin - Deviation.Lines(0).End
                    ElseIf Turnus?.Lines.Count > 1 Then
                        Dim turLines As List(Of TurnusLine) = Turnus.GetTurnusLines(Datum)
                        If turLines?.Count > 1 Then
                            pauseTime = turLines(1).Begin - turLines(0).End
                        End If
                    End If
                    ' Gaps under 30 minutes do not count as a dynamic pause and fall through to
                    ' the legal rule, which overwrites pauseTime.
                    If pauseTime.TotalMinutes >= 30 Then
                        pArt = PausenArt.Dynamic
                    End If
                End If
                If pArt = PausenArt.keine Then
                    pauseTime = CalcPauseDuration(postOp, Beginn, Ende, Taetigkeit)
                    ' Only exact 30- or 45-minute results set a pause type; a zero result keeps
                    ' keine with a zero duration.
                    Select Case pauseTime
                        Case TimeSpan.FromMinutes(30)
                            pArt = PausenArt.Min30
                        Case TimeSpan.FromMinutes(45)
                            pArt = PausenArt.Min45
                    End Select
                End If
            End If

            ' When no pause is needed, both are reset, so an earlier value never survives a
            ' recalculation.
            AutomPause = pArt
            AutomPauseDuration = pauseTime
        End Sub

    End Class

    ''' <summary>
    ''' A come/go booking that could not be paired normally, shown for review with its import
    ''' status.
    ''' </summary>
    Friend Class EchtzeitAnomalie
        Property KoID As Integer
        Property GeID As Integer
        Property UID As Integer
        Property Nachname As String
        Property Vorname As String
        Property Datum As Date
        Property Kommt As String
        Property Geht As String
        Property KoGe As KoGe
        Property Status As Status.Import

        ''' <summary>
        ''' Import oder Mitarbeitersichtung
        ''' </summary>
        Property Selected As Boolean

        ''' <summary>
        ''' Returns the Description text of the status enum value for display.
        ''' </summary>
        Public ReadOnly Property StatusFull As String
            Get
                Return Status.GetEnumDescription
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A raw booking that could not be matched to an internal user, holding the external employee
    ''' number as text.
    ''' </summary>
    Friend Class EchtzeitUnallocated
        Property ID As Integer
        Property ExterneMAID As String
        Property UserId As Integer
        Property Zeitstempel As Date
        Property KoGe As KoGe
        Property Status As Status.Import
    End Class

    ''' <summary>
    ''' Column positions in the table returned by GetImportArchive.
    ''' </summary>
    Public Enum enGetImportArchive
        ID = 0
        MarbeiterID = 1
        Zeitstempel = 2
    End Enum

    ''' <summary>
    ''' Records how Beginn or Ende was set; DoRoundingOperations treats any value above Keine as
    ''' already rounded.
    ''' </summary>
    Public Enum RundungsArt
        <ComponentModel.Description("Außerhalb der Rundungstoleranz.")>
        Keine = 0
        <ComponentModel.Description("Gerundet nach Turnus.")>
        Turnus = 1
        <ComponentModel.Description("Gerundet nach Turnusabweichung.")>
        Turnusabweichung = 2
        <ComponentModel.Description("Gerundet nach Bezugspunkt.")>
        Bezugspunkt = 3
        <ComponentModel.Description("Runden in diesem Zeitraum deaktiviert.")>
        Rundungspause = 4
        <ComponentModel.Description("Endezeit durch Rundung vor Beginnzeit. Endezeit wird auf Beginnzeit gesetzt.")>
        EndeVorBeginn = 5
    End Enum

    ''' <summary>
    ''' Set by RefreshAutomPause; the Description texts give the rule behind each value.
    ''' </summary>
    Public Enum PausenArt
        <ComponentModel.Description("Keine automatische Pause notwendig.")>
        keine = 0
        <ComponentModel.Description("Automatische Pause nach Turnus/Turnusabweichung.")>
        Dynamic = 1
        <ComponentModel.Description("30 Minuten gesetzliche Pause nach 6 Stunden.")>
        Min30 = 2
        <ComponentModel.Description("45 Minuten gesetzliche Pause nach 9 Stunden.")>
        Min45 = 3
    End Enum

    ''' <summary>
    ''' Column positions of the import table, in declaration order starting at 0.
    ''' </summary>
    Public Enum enGetImport
        KoID
        GeID
        MAID
        Nachname
        Vorname
        Datum
        Kommt
        Beginn
        RundungBeginn
        Geht
        Ende
        RundungEnde
        SZ
        KVItem
        TaetigkeitID
        TaetigkeitFull
        Importieren
        LZ50
        LZ75
        LZ100
    End Enum

    ''' <summary>
    ''' Column positions of the table filled by Get_Soll_SollAbw_OnDay, from Tagesdatum = 0 to
    ''' Nachtdienst = 20.
    ''' </summary>
    Public Enum enGet_Soll_SollAbw_OnDay
        Tagesdatum = 0
        KVitem = 1
        SollZeiten = 2
        SollTaetigkeitID = 3
        SollSum = 4
        LZ50 = 5
        LZ75 = 6
        LZ100 = 7
        SollSum_Tag = 8
        TurAbw_Zeiten = 9
        TurAbw_TaetigkeitID = 10
        TurAbw_GrundID = 11
        TurAbw_SollSum = 12
        TurAbw_LZ50 = 13
        TurAbw_LZ75 = 14
        TurAbw_LZ100 = 15
        TurAbw_SollSumTag = 16
        DevRep_Zeiten = 17
        DevRep_TaetigkeitID = 18
        DevRep_GrundID = 19
        Nachtdienst = 20
    End Enum

#End Region

End Module
End Namespace
