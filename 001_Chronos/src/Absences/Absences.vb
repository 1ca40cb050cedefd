' Books approved absences and deviations as actual time entries for one company, one day at a time
' from the day after a stored date flag up to today, and reads absences from the database.
' AutoBook reads the flag and loads the window's confirmed deviations, repeating deviations,
' absences and existing actual times once. It then walks each day and writes entries only for
' users who have no actual time that day. A per-day list of handled user ids stops a later step
' from booking a user again on the same day. Today is stored as the new flag only after the whole
' walk succeeds.
Imports MySql.Data.MySqlClient

Imports Base
Imports Base.Extensions
Imports Base.Database.ConnStr
Imports Chronos.Query
Imports Chronos.TimeWalker
Imports Chronos.Settings
Imports Chronos.Settings.KeyValue
Imports Chronos.Deviations
Imports Chronos.Ist
Imports Dalvifen.shared

Namespace Absences

    <HideModuleName()>
    Module Absences

        ''' <summary>
        ''' Per-company date that marks the last day AutoBook finished; the setter strips the time
        ''' part before storing it.
        ''' </summary>
        Public Property AutoBookDateFlag(ByVal CompanyID As Integer) As Date
            Get
                Return Query.Flags.mdlQuery_Flags.GetCompanyFlag_Date(CompanyID, Query.Flags.mdlQuery_Flags.CompanyFlags.AutoAbsnce)
            End Get
            Set(value As Date)
                Query.Flags.mdlQuery_Flags.SetCompanyFlag_Date(CompanyID, Query.Flags.mdlQuery_Flags.CompanyFlags.AutoAbsnce, value.Date)
            End Set
        End Property

        ''' <summary>
        ''' Runs the booking with a caller-supplied flag and current date instead of the stored flag
        ''' and the server clock.
        ''' </summary>
        Public Sub TestAutoBook(ByVal CompanyID As Integer, ByVal LastCalcFlag As Date, ByVal Today As Date)
            AutoBook(CompanyID, LastCalcFlag, Today)
        End Sub
        ''' <summary>
        ''' Normal entry point: takes the last-run date from the company flag and today from the
        ''' database server's clock.
        ''' </summary>
        Public Sub AutoBook(ByVal CompanyID As Integer)
            Dim LastCalcFlag As Date = AutoBookDateFlag(CompanyID)
            Dim Today As Date = Query.ServerVariables.Now()
            AutoBook(CompanyID, LastCalcFlag, Today)
        End Sub
        ''' <summary>
        ''' Does nothing, and leaves the flag unchanged, when the company has AutoBook switched off.
        ''' </summary>
        Private Sub AutoBook(ByVal CompanyID As Integer, ByVal LastCalcFlag As Date, ByVal Today As Date)

            If Not Settings.Companys(CompanyID).AutoBook Then
                Exit Sub
            End If

            ' Both dates must be midnight values, because the day loop below ends only when the
            ' running date equals Today exactly.
            LastCalcFlag = LastCalcFlag.Date
            Today = Today.Date
            ' Holds the name of the current step so the error message can say where a failure
            ' happened.
            Dim form As String = "StartAutoBook"

            Dim AutoBookFlag As Boolean = False
            Try

                ' This date is taken to mean the flag was never set, so the window becomes
                ' yesterday only; for example, a first run on the 10th processes just the 10th.
                If LastCalcFlag = #12/30/1899# Then
                    LastCalcFlag = Today.AddDays(-1)
                End If
                ' When the flag is already today or later, nothing is booked and the flag is not
                ' rewritten, so repeat calls on the same day do no work.
                If LastCalcFlag < Today Then

                    Zensavan.WriteLine(String.Format("Run Autobook (LastFlagDate={0},CurrDate={1})", LastCalcFlag.ToShortDateString, Today.ToShortDateString), Zensavan.LineTypes.Info)
                    Zensavan.AddTabPrefix()
                    ' Records that a tab prefix was added, so the Finally block removes it only in
                    ' that case.
                    AutoBookFlag = True

                    '#### GetAllData
                    Dim _DeviationBookFlag As Boolean = Settings.Companys(CompanyID).ErfassungsArt = TimeWalker.ErfassungsArt.Echtzeit


                    Dim Devs As List(Of Deviations.DeviationLine) = Nothing
                    Dim RepDevs As List(Of Deviations.RepDeviation) = Nothing
                    Dim kv As KVItem = Nothing

                    Devs = Query.Turnus.GetDeviationsBetweenDatesCompany(CompanyID, LastCalcFlag, Today, DeviationState.ChefBestaetigt)
                    ' Repeating deviations are loaded only in real-time mode; otherwise RepDevs
                    ' stays Nothing and the repeat step is skipped.
                    If _DeviationBookFlag Then RepDevs = Deviation_Rep.GetDeviation_Rep_BetweenDatesCompany(CompanyID, LastCalcFlag, Today, DeviationState.ChefBestaetigt)
                    Dim AbsencesByTurnus As List(Of Absence) = GetByCompanyId(CompanyID, LastCalcFlag, Today, AbsenceState.ChefBestaetigt)
                    ' The query sorts by user, then begin ascending; reversing gives each user's
                    ' latest-starting absence first, and the LastUserID and handled-id checks then
                    ' skip that user's later absences on the same day.
                    AbsencesByTurnus.Reverse()

                    ' Equivalent to "there are absences or deviations, or there are repeating
                    ' deviations"; with none of these the day walk is skipped but the flag still
                    ' moves to today.
                    If _
                        Not (
                                Not HasItems(AbsencesByTurnus) AndAlso
                                Not Deviations.HasItems(Devs)
                            ) _
                            OrElse
                            Deviations.HasItems(RepDevs) _
                    Then

                        ' Loaded once for the whole window so the per-user checks below scan
                        ' memory rather than querying per day.
                        Dim AllIstZeiten As DataTable = Terminal.GetISTZeitenBetweenDatesCompany(CompanyID, LastCalcFlag, Today)

                        ' The date is advanced before any work, so the flag day itself is not
                        ' processed and Today is; flag 3rd and today 5th processes the 4th and the
                        ' 5th.
                        Dim _CurrentDate As Date = LastCalcFlag
                        Do Until _CurrentDate = Today
                            _CurrentDate = _CurrentDate.AddDays(1)

                            ' Reset every day, so "handled" only blocks further bookings for the
                            ' same user on the same date.
                            Dim HandledUserIds As New List(Of Integer)

                            'DevZeiten
                            If _DeviationBookFlag AndAlso Deviations.HasItems(Devs) Then
                                form = "BookOnlyAbsencesFromDeviationOnce"

                                ' Deviations are booked even on holidays, because this step comes
                                ' before the holiday check.
                                For Each Dev In Deviations.GetDeviation(Devs, _CurrentDate)

                                    If HasIstZeiten(Dev.UserId, _CurrentDate, AllIstZeiten) Then
                                        Continue For
                                    End If

                                    ' Only deviations whose absence id is greater than 1 are
                                    ' written as entries.
                                    If CInt(Dev.AbsenceID) > 1 Then
                                        ' Companies without LZ for absences get the three LZ
                                        ' values cleared before the entry is written.
                                        If Not Settings.Companys(CompanyID).AbsenceHasLZ Then
                                            Dev.LZ50 = Nothing
                                            Dev.LZ75 = Nothing
                                            Dev.LZ100 = Nothing
                                        End If
                                        ' Id 0 is passed to create a new entry; the time span is
                                        ' the deviation's day plus its begin and end offsets.
                                        Terminal.SetISTZeit_Manually(0, Dev.UserId, CDbl(Dev.LZ50), CDbl(Dev.LZ75), CDbl(Dev.LZ100), CDbl(Dev.SZ), Dev.Day + Dev.Begin, Dev.Day + Dev.End, Dev.JobID, Dev.AbsenceID, Status.ISTZeitStatus.autoOK_User, #12/30/1899#, #12/30/1899#)
                                        If Not HandledUserIds.Contains(Dev.UserId) Then
                                            HandledUserIds.Add(Dev.UserId)
                                        End If
                                    End If
                                Next
                            End If

                            ' On holidays neither absences nor repeating deviations are booked.
                            If Not _CurrentDate.IsFeiertag Then

                                'Abwesenheiten
                                If HasItems(AbsencesByTurnus) Then
                                    form = "BookWholeDayAsAbsenceFromTurnus"
                                    ' Starts at 0, so the first matching absence is never blocked
                                    ' by this check.
                                    Dim LastUserID As Integer = Nothing
                                    For Each Abs In AbsencesByTurnus
                                        If _CurrentDate.Between(Abs.Begin, Abs.End) Then
                                            ' An absence is booked only if this user was not just
                                            ' booked, has not been handled today, has no actual
                                            ' time today and has no confirmed deviation today,
                                            ' even one that was not written.
                                            If (
                                                    Abs.UserID <> LastUserID AndAlso
                                                    Not HandledUserIds.Contains(Abs.UserID) AndAlso
                                                    Not HasIstZeiten(Abs.UserID, _CurrentDate, AllIstZeiten)
                                                ) AndAlso Not (
                                                    HasDevZeiten(Abs.UserID, _CurrentDate, Devs)
                                                ) Then
                                                LastUserID = Abs.UserID
                                                ' Fills the whole day from the user's shift pattern
                                                ' with the absence's reason.
                                                TimeWalker.SetIstOnDay_ByTurnus(CompanyID, LastUserID, _CurrentDate, Abs.AbsenceID, Status.ISTZeitStatus.autoOK_User)
                                                If Not HandledUserIds.Contains(Abs.UserID) Then
                                                    HandledUserIds.Add(Abs.UserID)
                                                End If
                                            End If
                                        End If
                                        ' Runs for every absence whose end date equals the current
                                        ' day, whether or not it was booked above; an End with a
                                        ' time part never matches.
                                        If Settings.Companys(CompanyID).AutoClose AndAlso Abs.End = _CurrentDate Then
                                            form = "CloseAbsence"
                                            Query.Abwesenheit.SetAbwesenheitStatus(Abs.Id, AbsenceState.Gebucht, "AutoClose", True)
                                        End If
                                    Next
                                End If

                                If _DeviationBookFlag AndAlso Deviations.HasItems(RepDevs) Then
                                    form = "BookOnlyAbsencesFromDeviationRep"

                                    ' Users with actual time today, or already handled by a
                                    ' deviation or an absence today, are skipped for all their
                                    ' repeat lines.
                                    For Each DevRep In Deviations.GetDeviationRep(RepDevs, _CurrentDate)
                                        If HasIstZeiten(DevRep.UserID, _CurrentDate, AllIstZeiten) OrElse HandledUserIds.Contains(DevRep.UserID) Then
                                            Continue For

                                        End If

                                        For Each DevRepLine In DevRep.Lines

                                            ' As with single deviations, lines with absence id 1
                                            ' or lower are not booked.
                                            If CInt(DevRepLine.AbsenceID) <= 1 Then Continue For

                                            ' One KVItem is created on first use and reused, with
                                            ' its KVID swapped to the user's agreement valid on
                                            ' this date.
                                            Dim KVID As Integer = Query.Turnus.GetKV_OnDate(DevRep.UserID, _CurrentDate)
                                            If kv Is Nothing Then kv = New KVItem(CompanyID, 0)
                                            kv.KVID = KVID

                                            ' LZ and SZ are worked out from the line's times, the
                                            ' weekday and the job's flags, rather than taken from
                                            ' the line.
                                            Dim Result As KVResult = kv.CheckForLZ(DevRepLine.Begin, DevRepLine.End, _CurrentDate.ToDayOfWeek, DevRepLine.Job.Bereitschaft, DevRepLine.Job.Turnus1)

                                            If Not Settings.Companys(CompanyID).AbsenceHasLZ Then
                                                Result.LZ50 = Nothing
                                                Result.LZ75 = Nothing
                                                Result.LZ100 = Nothing
                                            End If
                                            ' Times are the current date plus the line's begin and
                                            ' end offsets, so the entry lands on the day being
                                            ' processed.
                                            Terminal.SetISTZeit_Manually(0, DevRep.UserID, CDbl(Result.LZ50), CDbl(Result.LZ75), CDbl(Result.LZ100), CDbl(Result.SZ), _CurrentDate + DevRepLine.Begin, _CurrentDate + DevRepLine.End, DevRepLine.JobID, DevRepLine.AbsenceID, Status.ISTZeitStatus.autoOK_User, #12/30/1899#, #12/30/1899#)

                                        Next
                                    Next

                                End If

                            End If


                        Loop

                    End If

                    form = "SetFlag"
                    ' Reached only if the walk raised no exception; after a failure the flag stays
                    ' put and the next run repeats the same window.
                    AutoBookDateFlag(CompanyID) = Today
                End If
            Catch ex As Exception
                ' The message includes the last step name reached, which points to the phase that
                ' failed.
                ShowMessage.Exception(ex, String.Format("Fehler beim automatischen Buchen der Abwesenheit(en). ({0})", form))
            Finally
                If AutoBookFlag Then Zensavan.RemoveTabPrefix()
            End Try
        End Sub

        ''' <summary>
        ''' Linear scan of the preloaded table: column 1 must hold a boxed Integer user id, because
        ''' DirectCast does not convert, and column 8 is compared by date only.
        ''' </summary>
        Private Function HasIstZeiten(ByVal CurrentUserID As Integer, ByVal CurrentDate As Date, ByVal IstZeiten As DataTable) As Boolean
            For Each ZeitRow As DataRow In IstZeiten.Rows
                Dim istZeitUserID As Integer = DirectCast(ZeitRow.Item(1), Integer)
                If CurrentUserID = istZeitUserID Then
                    If CDate(ZeitRow(8)).Date = CurrentDate.Date Then Return True
                End If
            Next
            Return False
        End Function
        ''' <summary>
        ''' Compares Day to the date with plain equality, so a deviation whose Day carries a time
        ''' part does not count.
        ''' </summary>
        Private Function HasDevZeiten(ByVal CurrentUserID As Integer, ByVal CurrentDate As Date, ByVal DevZeiten As List(Of Deviations.DeviationLine)) As Boolean
            For Each DevZeit In DevZeiten
                If DevZeit.UserId = CurrentUserID AndAlso DevZeit.Day = CurrentDate.Date Then Return True
            Next
            Return False
        End Function
        ''' <summary>
        ''' Among absences covering the date, returns the one with the latest Begin; ties keep the
        ''' earlier list entry, and Nothing is returned if none covers it.
        ''' </summary>
        Public Function GetAbsence(ByVal abs As List(Of Absence), ByVal Today As Date) As Absence
            Dim GuteAbsenz As Absence = Nothing
            For Each cabsence As Absence In abs
                If Today.Date.Between(cabsence.Begin, cabsence.End) AndAlso (GuteAbsenz Is Nothing OrElse cabsence.Begin > GuteAbsenz.Begin) Then GuteAbsenz = cabsence
            Next
            Return GuteAbsenz
        End Function

        ''' <summary>
        ''' Treats Nothing the same as an empty list, so callers need no separate null check.
        ''' </summary>
        Public Function HasItems(ByVal abs As List(Of Absence)) As Boolean
            Return abs IsNot Nothing AndAlso abs.Count > 0
        End Function

#Region "Db Item workers"

        ''' <summary>
        ''' Full date range with status 0, which the query treats as every absence with a
        ''' non-negative status.
        ''' </summary>
        Friend Function GetByUserId(ByVal UserId As Integer) As List(Of Absence)
            Return GetByUserId(UserId, Date.MinValue, Date.MaxValue)
        End Function
        Friend Function GetByUserId(ByVal UserId As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As List(Of Absence)
            Return GetByUserId(UserId, StartDate, EndDate, 0)
        End Function
        ''' <summary>
        ''' Status 0 fetches all non-negative statuses, 2 also fetches status 10, and any other
        ''' value matches exactly; deleted rows are always excluded.
        ''' </summary>
        Friend Function GetByUserId(ByVal UserId As Integer, ByVal StartDate As Date, ByVal EndDate As Date, ByVal Sts As AbsenceState) As List(Of Absence)
            Dim Abs As New List(Of Absence)

            Dim sql As String = "

/*
set @MitarbeiterID=?;
set @Status=?;
set @Beginn_Start=?;
set @Beginn_Ende=?;
*/

SELECT 
    sa.ID, 
    MitarbeiterID, 
    Beginn, 
    Ende, 
    SumSoll,
    MABestaetigt, 
    ChefBestaetigt, 
    ChefBestaetigtUserId,
    IFNULL(m2.Vorname,'') AS ChefBestaetigtVorname,
    IFNULL(m2.Nachname,'') AS ChefBestaetigtNachname,
    GrundID,
    ig.Name Grund,
    ig.Ist_ISTZeit,
    sa.Kommentar,
    sa.KommentarSichtbarkeit,
    sa.Status,
    IFNULL(lu.Name,'') NameUpdate,
    sa.DateUpdate,
    IFNULL(lc.Name,'') NameCreate,
    sa.DateCreate 
FROM sollzeiten_abwesend sa
JOIN istgrund ig ON ig.id=Grundid
LEFT JOIN mitarbeiter m2 ON m2.Id = sa.ChefBestaetigtUserId
LEFT JOIN log_user lu ON lu.Id = sa.loguser_Updater 
LEFT JOIN log_user lc ON lc.Id = sa.loguser_Creator 
WHERE MitarbeiterID=@MitarbeiterID 
    AND (
        Status=@Status                   # Nur diesen Status holen
        OR (@Status=2 AND sa.Status=10)  # Bestätigte + Löschanfragen holen
        OR (@Status=0 AND sa.Status>=0)  # ALLE Abwesenheiten holen
        )
    AND sa.geloschen=0  
    {CLAUSE_DATE_RANGE} #AND (Beginn <= @Beginn_Ende AND Ende >= @Beginn_Start)
ORDER BY beginn ASC;


"

            ' These names must match the @ variables in the SQL text.
            Dim params As New List(Of MySqlParameter)
            params.AddWithValue("MitarbeiterId", MySqlDbType.Int32, UserId)
            params.AddWithValue("Status", MySqlDbType.Int32, CInt(Sts))

            ' The range clause is added only when at least one bound is set, and it keeps absences
            ' that overlap the range: for a range of 4th to 5th, an absence from 1st to 4th passes
            ' because it begins before the end of the 5th and ends on or after the 4th.
            If StartDate > Date.MinValue OrElse EndDate < Date.MaxValue Then
                params.AddWithValue("Beginn_Start", MySqlDbType.DateTime, StartDate.Date)
                params.AddWithValue("Beginn_Ende", MySqlDbType.DateTime, EndDate.Date.ToEndOfDay)
                sql = sql.Replace("{CLAUSE_DATE_RANGE}", "AND (Beginn <= @Beginn_Ende AND Ende >= @Beginn_Start)")
            Else
                sql = sql.Replace("{CLAUSE_DATE_RANGE}", "")
            End If

            ' Each row is read into a new Absence, so the list keeps the query's begin-ascending
            ' order.
            Using reader As MySqlDataReader = Query.SqlHelper.ExecuteReader(ConnectionString(DriverTypes.MySql), sql, params.ToArray)
                Do While reader.Read
                    Dim newAbwesenheit As New Absence
                    Abs.Add(Absence.ReadReader(reader, newAbwesenheit))
                Loop
            End Using
            Return Abs
        End Function

        Friend Function GetByCompanyId(ByVal CompanyID As Integer) As List(Of Absence)
            Return GetByCompanyId(CompanyID, Date.MinValue, Date.MaxValue)
        End Function
        Friend Function GetByCompanyId(ByVal CompanyID As Integer, ByVal StartDate As Date, ByVal EndDate As Date) As List(Of Absence)
            Return GetByCompanyId(CompanyID, StartDate, EndDate, 0)
        End Function
        ''' <summary>
        ''' Filters by the employee's company through the employee join; status 0 applies no status
        ''' filter at all, and 2 also includes status 10.
        ''' </summary>
        Friend Function GetByCompanyId(ByVal CompanyID As Integer, ByVal StartDate As Date, ByVal EndDate As Date, ByVal Status As AbsenceState) As List(Of Absence)

            Dim Abs As New List(Of Absence)

            Dim sql As String = "

/*
set @CompanyID=?;
set @Status=?;
set @Beginn_Start=?;
set @Beginn_Ende=?;
*/

SELECT 
    sz.ID, 
    MitarbeiterID, 
    Beginn, 
    Ende, 
    SumSoll,
    MABestaetigt, 
    ChefBestaetigt, 
    ChefBestaetigtUserId,
    IFNULL(m2.Vorname,'') AS ChefBestaetigtVorname,
    IFNULL(m2.Nachname,'') AS ChefBestaetigtNachname,
    GrundID,
    ig.Name Grund,
    ig.Ist_ISTZeit,
    sz.Kommentar,
    sz.KommentarSichtbarkeit,
    Status,
    IFNULL(lu.Name,'') NameUpdate,
    sz.DateUpdate,
    IFNULL(lc.Name,'') NameCreate,
    sz.DateCreate 
FROM sollzeiten_abwesend sz
JOIN mitarbeiter m ON m.id=sz.mitarbeiterid
JOIN istgrund ig ON ig.id=Grundid 
LEFT JOIN mitarbeiter m2 ON m2.Id = sz.ChefBestaetigtUserId
LEFT JOIN log_user lu ON lu.Id = sz.loguser_Updater 
LEFT JOIN log_user lc ON lc.Id = sz.loguser_Creator 
WHERE m.FirmaID=@CompanyID 
    AND (@Status=0 OR (Status=@Status OR Status=IF(@Status=2,10,@Status)))
    AND sz.geloschen=0  
    {CLAUSE_DATE_RANGE} #AND (Beginn <= @Beginn_Ende AND Ende >= @Beginn_Start)
ORDER BY mitarbeiterid,beginn ASC;


"
            Dim params As New List(Of MySqlParameter)
            params.AddWithValue("CompanyID", MySqlDbType.Int32, CompanyID)
            params.AddWithValue("Status", MySqlDbType.Int32, CInt(Status))

            If StartDate > Date.MinValue OrElse EndDate < Date.MaxValue Then
                params.AddWithValue("Beginn_Start", MySqlDbType.DateTime, StartDate.Date)
                params.AddWithValue("Beginn_Ende", MySqlDbType.DateTime, EndDate.Date.ToEndOfDay)
                sql = sql.Replace("{CLAUSE_DATE_RANGE}", "AND (Beginn <= @Beginn_Ende AND Ende >= @Beginn_Start)")
            Else
                sql = sql.Replace("{CLAUSE_DATE_RANGE}", "")
            End If

            ' Rows come sorted by employee and then begin, which AutoBook relies on when it
            ' reverses this list.
            Using reader As MySqlDataReader = Query.SqlHelper.ExecuteReader(ConnectionString(DriverTypes.MySql), sql, params.ToArray)
                Do While reader.Read
                    Dim newAbsence As New Absence
                    Abs.Add(Absence.ReadReader(reader, newAbsence))
                Loop
            End Using

            Return Abs
        End Function
#End Region

    End Module

End Namespace
