' Books planned or derived actual times (Istzeiten) day by day for one or more employees of a
' company, from a confirmed deviation, an absence, a repeating deviation or the employee's Turnus,
' in that order of precedence. The shared entry points build a list of AutoBookUserData, each
' holding the employee's days to book, then hand it to an AutoBook instance and call Start or
' StartAsync. Start and StartAsync first fix the book mode, then Run walks every user and every
' day, reporting each day through ProgressChanged and the end through ProgressCompleted. Dialogs
' and events are marshalled onto the MDIParent UI thread so Run can also work on a background
' thread.
#Region " Imports "

Imports Base
Imports Base.Extensions
Imports Chronos.GUI.mdlnterface

#End Region

Namespace TimeWalker


    Public Class AutoBook

#Region " Class variables "

        ''' <summary>
        ''' Company passed to every booking call; it is also the key into Settings.Settings.Companys
        ''' for the night shift break check in Run.
        ''' </summary>
        Private ReadOnly CompanyId As Integer
        ''' <summary>
        ''' The employees to book, each with its precomputed day list; Run processes them in list
        ''' order and its Count drives both the AskForDelete restriction and the error handling for
        ''' a single user.
        ''' </summary>
        Private ReadOnly Users As List(Of AutoBookUserData)

#End Region


#Region " Class properties "

        ''' <summary>
        ''' When True, Run closes the real-time bookings of every processed day after booking it;
        ''' only AutoBookFromEchtzeiterfassung sets this.
        ''' </summary>
        Private DelEchtzeitBuchungenOnDays As Boolean = False
        ''' <summary>
        ''' Set by Start or StartAsync and possibly downgraded by ValidateRunVariables before Run
        ''' reads it.
        ''' </summary>
        Private BookMode As BookModes = BookModes.IgnoreBookedDays
        ''' <summary>
        ''' Written by ShowDeleteDialog on the UI thread and read by Run right after, which works
        ''' because Control.Invoke waits until the dialog has returned.
        ''' </summary>
        Private DeleteDialogResult As DialogResult = DialogResult.None

#End Region


#Region " Public Shared "

        ''' <summary>
        ''' Immutable description of one employee to book; Days is computed once in the constructor
        ''' and is the only thing Run iterates.
        ''' </summary>
        Public Class AutoBookUserData
            Public ReadOnly Property CompanyId As Integer
            Public ReadOnly Property UserID As Integer
            Public ReadOnly Property Nachname As String
            Public ReadOnly Property Vorname As String
            Public ReadOnly Property FunktionID As Integer
            Public ReadOnly Property Funktion As String
            Public ReadOnly Property Days As List(Of DateTime)
            Public ReadOnly Property Austritt As DateTime

            Public Sub New(companyId As Integer, userID As Integer, nachname As String, vorname As String, funktionID As Integer, funktionname As String, beginn As DateTime, [end] As DateTime, austritt As DateTime)
                Me._CompanyId = companyId
                Me._UserID = userID
                Me._Nachname = nachname.ToString
                Me._Vorname = vorname.ToString
                Me._FunktionID = funktionID
                Me._Funktion = funktionname
                Me._Austritt = austritt
                ' Days runs from beginn to end, cut off at austritt when that date falls inside
                ' the range, so a leaving employee gets no days after leaving.
                Me._Days = CreateDateList(beginn, [end], austritt)
            End Sub

            ''' <summary>
            ''' Builds a readable label for the debug log; for example, empty names, UserID 42 and
            ''' FunktionID 3 with no Funktion text give "Mitarbeiter 42 (FunktionsId 3)".
            ''' </summary>
            Public Function FullDescription() As String
                Dim result As String

                ' The concatenation is empty only when both names are empty, so a single filled
                ' name is still used, followed by a space.
                If Not String.IsNullOrEmpty(Nachname & Vorname) Then
                    result = Nachname & " " & Vorname
                Else
                    result = "Mitarbeiter " & UserID.ToString
                End If

                ' The function part is appended only for a positive FunktionID, so the overloads
                ' that pass 0 produce a label without parentheses.
                If FunktionID > 0 Then
                    If Not String.IsNullOrEmpty(Funktion) Then
                        result = result & " (" & Funktion & ")"
                    Else
                        result = result & " (FunktionsId " & FunktionID.ToString & ")"
                    End If
                End If

                Return result
            End Function
        End Class

        ''' <summary>
        ''' Alle Echtzeitimports mit Status imp_new und Echtzeitimpress rauf 
        ''' auf Istzeiten mit Status autoOK_Chef buchen. 
        ''' </summary>
        Public Shared Sub AutoBookFromEchtzeiterfassung(companyID As Integer)
            ' The query result already holds one AutoBookUserData per employee with its day range,
            ' so no member lookup is needed here.
            Dim userDayList = Query.Terminal.GetBookWholeDayList(companyID)
            ' The object initializer can set the private field because this shared method is
            ' inside the class.
            Dim Autobooker = New AutoBook(companyID, userDayList) With {.DelEchtzeitBuchungenOnDays = True}
            Autobooker.Start(BookModes.IgnoreBookedDays)

        End Sub

        ''' <summary>
        ''' Convenience overload without progress reporting.
        ''' </summary>
        Public Shared Sub AutoBookUsers(companyid As Integer)
            AutoBookUsers(companyid, Nothing)
        End Sub

        ''' <summary>
        ''' Books every employee enabled for auto booking from the day after their last auto booking
        ''' up to today, then moves that marker forward; errors are stored with the last reached
        ''' step and rethrown.
        ''' </summary>
        Public Shared Sub AutoBookUsers(CompanyId As Integer, AddressOfProgressChanged As ProgressChangedDelegate)

            Dim Autobooker As AutoBook = Nothing
            ' Describes the current step; it is overwritten as the method proceeds and ends up in
            ' the stored exception text.
            Dim log As String = "AutoBookUsers(): fill List(Of AutoBookUserData)"

            Try
                Dim MemberTable = Query.Mitarbeiter.GetMemberList(CompanyId, False, False)
                If MemberTable.HasRows Then
                    Dim Users As New List(Of AutoBookUserData)
                    For Each row As DataRow In MemberTable.Rows
                        ' DirectCast requires the column to hold a boxed Integer; any other type
                        ' throws and is reported through the Catch block.
                        If DirectCast(row.Item(Query.MA_Spalte.enabledForAutoBook), Integer) = 1 Then

                            Dim userId As Integer = DirectCast(row.Item(Query.MA_Spalte.ID), Integer)
                            Dim defaultVon As Date = Query.Flags.GetUserFlag_Date(userId, Query.Flags.UserFlags.LastAutoBook)
                            ' An unset flag comes back as 1/1/1900, so the start falls back to
                            ' yesterday, and with the AddDays(1) below only today gets booked.
                            If defaultVon = #1/1/1900# Then defaultVon = Date.Now.AddDays(-1).Date

                            Dim defaultBis As DateTime = Date.Now.Date

                            ' Example: last auto booking on the 10th and today the 13th gives
                            ' beginn 11th and end 13th, so Days holds the 11th, 12th and 13th,
                            ' unless austritt ends the range earlier.
                            Dim userday = New AutoBookUserData(CompanyId, userId, row.Item(Query.MA_Spalte.Nachname).ToString,
                                                                                  row.Item(Query.MA_Spalte.Vorname).ToString,
                                                                                  DirectCast(row.Item(Query.MA_Spalte.FunktionID), Integer),
                                                                                  row.Item(Query.MA_Spalte.Funktionsname).ToString,
                                                                                  defaultVon.AddDays(1).Date,
                                                                                  defaultBis,
                                                                                  CDate(row.Item(Query.MA_Spalte.austritt)))
                            ' Employees whose range is empty, for example because they already
                            ' left, are left out of the run and keep their flag unchanged.
                            If userday.Days.Count > 0 Then Users.Add(userday)
                        End If
                    Next

                    ' With nobody to book, no AutoBook is created and no flag is touched.
                    If Users.Count = 0 Then Exit Sub
                    log = "AutoBookUsers(): List(Of AutoBookUserData).Count=" & Users.Count
                    ' DetailedDebug is on here so the Catch block can attach the collected log to
                    ' the stored exception.
                    Autobooker = New AutoBook(CompanyId, Users) With {.DetailedDebug = True}
                    ' The caller's handler is attached only for this run and removed again below,
                    ' so the delegate is not held by the booker afterwards.
                    If AddressOfProgressChanged IsNot Nothing Then AddHandler Autobooker.ProgressChanged, AddressOfProgressChanged
                    Autobooker.Start(BookModes.IgnoreBookedDays)
                    ' The flags are updated only after Start has returned normally; if Run throws,
                    ' the Catch block is reached and no employee's marker moves.
                    For Each item As AutoBookUserData In Users
                        log = "AutoBookUsers(): set autobookdate to today for userid " & item.UserID.ToString
                        ' The new marker is the last booked day, which becomes the starting point
                        ' (plus one day) of the next call.
                        If item.Days.Count > 0 Then Query.Flags.SetUserFlag_Date(item.UserID, Query.Flags.UserFlags.LastAutoBook, item.Days.Last)
                    Next
                    If AddressOfProgressChanged IsNot Nothing Then RemoveHandler Autobooker.ProgressChanged, AddressOfProgressChanged
                End If

            Catch ex As Exception
                ' The stored message contains the step text, the full exception and, once the
                ' booker exists, its debug log.
                Query.Firma.SetException(CurrentUser.CompanyID, CurrentUser.UserID,
                                         $"Fehler bei Login.AutoBookUsers(): Step '{log}'",
                                         ex.ToString,
                                         If(Autobooker Is Nothing, String.Empty, Autobooker.DetailedDebugLog))
                Throw ex

            End Try

        End Sub

        ''' <summary>
        ''' Books one employee with no name or function data, so debug labels fall back to
        ''' "Mitarbeiter" and the user id.
        ''' </summary>
        Public Shared Sub BookUser(companyId As Integer, userId As Integer, beginn As DateTime, ende As DateTime, austritt As DateTime, bookMode As BookModes)
            BookUser(companyId, userId, String.Empty, String.Empty, 0, String.Empty, beginn, ende, austritt, bookMode)
        End Sub

        ''' <summary>
        ''' Führrt AutoBook ohne ProgressChanged-Event aus. Der Mitarbeiter wird mit
        ''' den angebenenen Namen, FunktionID und Funktionsname aufgenommen. 
        ''' </summary>
        Public Shared Sub BookUser(companyId As Integer, userId As Integer, nachname As String, vorname As String, funktionID As Integer, funktionname As String, beginn As DateTime, ende As DateTime, austritt As DateTime, bookMode As BookModes)

            ' Inverted ranges or zero ids make the call a silent no-op rather than an error.
            If beginn > ende OrElse companyId = 0 OrElse userId = 0 Then Exit Sub

            Dim UserData As New List(Of AutoBookUserData) From {
                    New AutoBookUserData(companyId, userId, nachname, vorname, funktionID, funktionname, beginn, ende, austritt)
                }
            Dim autobooker As New AutoBook(companyId, UserData)
            autobooker.Start(bookMode)
        End Sub

        ''' <summary>
        ''' Returns one entry per day from beginn up to and including the last day; the list is
        ''' empty when beginn is after that last day.
        ''' </summary>
        Private Shared Function CreateDateList(beginn As DateTime, ende As DateTime, austritt As DateTime) As List(Of DateTime)
            ' The end is truncated to midnight, so for example beginn 3rd 00:00 and ende 5th 14:00
            ' give the 3rd, 4th and 5th.
            Dim tempday As Date = beginn, lastday As Date = ende.Date

            ' Only an austritt after the 1/1/1900 default that falls before the end shortens the
            ' range; with austritt on the 4th the example above yields the 3rd and 4th.
            If austritt > #1/1/1900# AndAlso austritt < lastday Then lastday = austritt

            Dim result As New List(Of DateTime)

            ' tempday keeps the time of day of beginn while lastday keeps the time of day of ende
            ' or austritt.
            Do Until tempday > lastday
                result.Add(tempday)
                tempday = tempday.AddDays(1)
            Loop

            Return result
        End Function

#End Region


#Region " Private "

        ''' <summary>
        ''' Collects the lines written by WriteDetailedDebugLog; it is filled only while
        ''' DetailedDebug is True.
        ''' </summary>
        Private ReadOnly prv_DetailedDebugLog As New System.Text.StringBuilder

#End Region


#Region " Public Properties "

        Public Property DetailedDebug As Boolean = False

        Public ReadOnly Property DetailedDebugLog As String
            Get
                ' Returns the text collected so far, which AutoBookUsers reads after a failure.
                Return prv_DetailedDebugLog.ToString
            End Get
        End Property

#End Region


#Region " Locale functions "

        ''' <summary>
        ''' Erstellt einen Autobooker für die angegebenen Mitarbeiter mit ihren jeweiligen Stichtagen.
        ''' </summary>
        Public Sub New(companyId As Integer, userDays As List(Of AutoBookUserData))
            ' The list is kept as passed, so the caller's AutoBookUserData objects are the ones
            ' Run processes and AutoBookUsers later reads for the flags.
            Me.CompanyId = companyId
            Me.Users = userDays
        End Sub

        ''' <summary>
        ''' Builds a booker for one employee and a date range, reading austritt from the member
        ''' record.
        ''' </summary>
        Public Sub New(companyId As Integer, userId As Integer, beginn As DateTime, ende As DateTime)
            Me.CompanyId = companyId
            Dim memberTable = Query.Mitarbeiter.GetMember(userId)
            Dim austritt As Date = #1/1/1900#
            ' Without a member row the 1/1/1900 default stays, which CreateDateList treats as no
            ' leaving date.
            If memberTable.HasRows Then austritt = CDate(memberTable.Rows(0).Item(20))

            Me.Users = New List(Of AutoBookUserData) From {
                    New AutoBookUserData(companyId, userId, String.Empty, String.Empty, 0, String.Empty, beginn, ende, austritt)
                }
        End Sub

#End Region


#Region " Events "

        Public Delegate Sub ProgressChangedDelegate(sender As Object, e As AutoBookProgressChangedEventArgs)

        Public Event ProgressChanged As ProgressChangedDelegate

        ''' <summary>
        ''' When called from a worker thread, the call is re-posted to the UI thread and repeats
        ''' there, so handlers always run on the UI thread; Invoke blocks the worker until the
        ''' handlers are done.
        ''' </summary>
        Private Sub OnProgressChanged(sender As Object, e As AutoBookProgressChangedEventArgs)
            If MDIParent.InvokeRequired Then
                MDIParent.Invoke(Sub() OnProgressChanged(sender, e))
            Else
                RaiseEvent ProgressChanged(sender, e)
            End If

        End Sub

        ''' <summary>
        ''' Carries one progress step: the employee, the day just handled, the employee's first and
        ''' last day, the count of skipped days so far and the employee's position in the run.
        ''' </summary>
        Public Class AutoBookProgressChangedEventArgs
            Inherits EventArgs

            Public Property User As AutoBookUserData
            Public Property CurrentDate As Date
            Public Property StartDate As Date
            Public Property EndDate As Date
            Public Property SkippedDays As Integer

            ReadOnly Property ProgressDays As Integer
                Get
                    ' Day progress within the current employee is derived from StartDate and
                    ' CurrentDate through the CountDays extension.
                    Return StartDate.CountDays(CurrentDate)
                End Get
            End Property

            ReadOnly Property TotalDays As Integer
                Get
                    Return StartDate.CountDays(EndDate)
                End Get
            End Property

            ''' <summary>
            ''' One-based index of the current employee; with three employees, all days of the
            ''' second report 2 of 3.
            ''' </summary>
            Public ProgressedUserCount As Integer
            Public TotalUserCount As Integer

            Public Sub New(userdata As AutoBookUserData, currentDate As Date, startDate As Date, endDate As Date, skippedDays As Integer, progressedUserCount As Integer, totalUserCount As Integer)
                Me.User = userdata
                Me.CurrentDate = currentDate
                Me.StartDate = startDate
                Me.EndDate = endDate
                Me.SkippedDays = skippedDays
                Me.ProgressedUserCount = progressedUserCount
                Me.TotalUserCount = totalUserCount
            End Sub

        End Class

        Public Delegate Sub ProgressCompletedEventHandler(sender As Object, e As System.ComponentModel.CancelEventArgs)

        Public Event ProgressCompleted As ProgressCompletedEventHandler

        ''' <summary>
        ''' Marshalled the same way as OnProgressChanged; Cancel is True only when the user chose
        ''' Abbrechen in the delete dialog.
        ''' </summary>
        Private Sub OnProgressCompleted(sender As Object, e As System.ComponentModel.CancelEventArgs)
            If MDIParent.InvokeRequired Then
                MDIParent.Invoke(Sub() OnProgressCompleted(sender, e))
            Else
                RaiseEvent ProgressCompleted(sender, e)
            End If

        End Sub

#End Region


#Region " Start methods "


        ''' <summary>
        ''' Validation runs on the calling thread before the worker starts, so a downgrade message
        ''' appears before any booking begins.
        ''' </summary>
        Public Sub StartAsync(bookMode As BookModes)
            Me.BookMode = bookMode
            ValidateRunVariables()

            ' Run then executes on a separate thread whose end is reported only through
            ' ProgressCompleted; if Run throws there, the completion event is not raised.
            Dim AutoBookThread As New System.Threading.Thread(AddressOf Run)
            AutoBookThread.Start()

        End Sub

        ''' <summary>
        ''' Synchronous variant: Run executes on the caller's thread and any exception from it
        ''' reaches the caller.
        ''' </summary>
        Public Sub Start(bookMode As BookModes)
            Me.BookMode = bookMode
            ValidateRunVariables()
            Run()
        End Sub

        ''' <summary>
        ''' AskForDelete asks once per employee through a modal dialog, so with more than one
        ''' employee the mode is switched to IgnoreBookedDays after informing the user.
        ''' </summary>
        Private Sub ValidateRunVariables()
            Select Case BookMode
                Case BookModes.AskForDelete
                    If Users.Count > 1 Then
                        ShowMessage.Information($"Für mehrere Benutzer kann die Option '{BookModes.AskForDelete.ToString}' nicht genutzt werden. " &
                                          $"Es wird auf die Option '{BookModes.IgnoreBookedDays.ToString}' gewechselt.",
                                          Base.MessageImage.Information)
                        BookMode = BookModes.IgnoreBookedDays
                    End If
            End Select

        End Sub

        Private Sub WriteDetailedDebugLog(Text As String)

            prv_DetailedDebugLog.AppendLine(Text)

        End Sub

        ''' <summary>
        ''' Books every day of every employee, honouring BookMode for existing Istzeiten and
        ''' skipping any day that still has an Istzeit when it is reached.
        ''' </summary>
        Private Sub Run()

            If DetailedDebug Then WriteDetailedDebugLog("**** DetailedDebug: AutoBook - Start ****")

            Dim cancelArgs = New System.ComponentModel.CancelEventArgs
            ' Counts employees whose loop has started, including those with no days, so the value
            ' in progress events stays aligned with Users.Count.
            Dim userWalker As Integer = 0

            For Each user In Users
                userWalker = userWalker + 1

                ' Despite its type, this counts the skipped days of the current employee and is
                ' reset for each employee.
                Dim hasEchtzeit As Integer = 0

                If Not user.Days.Count = 0 Then

                    '********************************************************************************************
                    'Load Istzeiten and absences for Date
                    Dim IstZeiten As DataTable = Query.Terminal.GetISTZeitenBetweenDates(user.UserID, user.Days.First, user.Days.Last)

                    ' Absences are loaded once for the whole range and matched to single days in
                    ' the day loop.
                    Dim Absences As DataTable = Query.Abwesenheit.GetAbwesenheitenListByMA_BetweenDates(user.UserID, user.Days.First, user.Days.Last)

                    If Absences.HasRows Then
                        ' jeweils nur die Abwesenheiten bestimmter Status löschen. Es kann sonst im Folgenden
                        ' passieren, dass für den aktuell aufbereiteten Tag nur eine Abwesenheit mit Status
                        ' 98 (z.B. weil Urlaub beantragt) gefunden wird, diese weitere Verarbeitung erfährt 
                        ' (irgendwie wird dann ja die Requestnotiz ausgelöst), ohne dass eine Zeit gebucht wird
                        For i As Integer = Absences.Rows.Count - 1 To 0 Step -1
                            Select Case CType(Absences.Rows(i).Item(Query.Abwesenheit_Spalte.Status), Chronos.Absences.AbsenceState)
                                Case Chronos.Absences.AbsenceState.ChefBestaetigt,
                                     Chronos.Absences.AbsenceState.UserDelRequest,
                                     Chronos.Absences.AbsenceState.Gebucht
                                    ' behalten
                                Case Else
                                    Absences.Rows.RemoveAt(i)
                            End Select
                        Next
                    End If

                    ' The dialog is shown only when the range already holds Istzeiten; without
                    ' them the employee is booked directly.
                    If BookMode = BookModes.AskForDelete AndAlso IstZeiten.HasRows Then
                        ShowDeleteDialog(IstZeiten.Rows.Count)

                        Select Case DeleteDialogResult
                            ' Ergänzen keeps existing times; the day loop then skips every day
                            ' that already has an Istzeit.
                            Case DialogResult.Yes

                            Case DialogResult.No
                                'IstZeiten löschen
                                Query.Terminal.DelISTZeitenBetweenDates(user.UserID, user.Days.First, user.Days.Last, "TimerWalker.AutoBook:DeletedByUser")
                                IstZeiten.Clear()

                            Case DialogResult.Cancel
                                ' Exit For leaves the employee loop, so this and all following
                                ' employees stay unbooked and ProgressCompleted reports the
                                ' cancellation.
                                cancelArgs.Cancel = True
                                Exit For

                        End Select
                    ElseIf BookMode = BookModes.DeleteBookedDays Then
                        'IstZeiten löschen
                        Query.Terminal.DelISTZeitenBetweenDates(user.UserID, user.Days.First, user.Days.Last, "TimerWalker.AutoBook:DeletedByUser")
                        IstZeiten.Clear()
                    End If

                    '********************************************************************************************
                    'Loop Days for user
                    For Each Stichtag As DateTime In user.Days
                        ' Checked against the database for each day instead of the preloaded
                        ' table, so deletions made above are taken into account.
                        Dim skippedDays As Boolean = Query.Terminal.GetISTZeitenBetweenDates(user.UserID, Stichtag, Stichtag).HasRows()
                        If skippedDays Then
                            If DetailedDebug Then WriteDetailedDebugLog("UserID " & user.UserID.ToString & " day " & Stichtag.ToShortDateString &
                                                                        " - day skipped.")

                        Else
                            '********************************************************************************************
                            '1. Look for Deviation (turnusänderung)
                            Dim Deviations = Query.Turnus.mdlQuery_Turnus.GetDeviationsBetweenDates(user.UserID, user.CompanyId, Stichtag, Stichtag, 0)
                            ' A confirmed deviation wins over holidays, absences and the Turnus;
                            ' an unconfirmed first deviation falls through to the next checks.
                            If Deviations.Any AndAlso Deviations.First.IsConfirmed Then
                                'Deviations bzw. Turnusänderungen immer vorrangig bearbeiten
                                Query.Terminal.SetISTZeit_FromTurAbw_OnDay(user.UserID, Stichtag, Status.ISTZeitStatus.autoOK_Chef)
                                If DetailedDebug Then WriteDetailedDebugLog("UserID " & user.UserID.ToString & " day " & Stichtag.ToShortDateString &
                                                                            " - day has deviation. (rowcount: " & Deviations.Count.ToString & ")")

                            ElseIf Stichtag.IsFeiertag Then
                                'Feiertage werden nicht automatisch gebucht
                            Else
                                ' Anwesend is the default reason; it stays so only when no kept
                                ' absence covers the day.
                                Dim grund As Enums.GrundID = Enums.GrundID.Anwesend
                                'Look for absence
                                For i As Integer = Absences.Rows.Count - 1 To 0 Step -1
                                    Dim currentRow = Absences.Rows(i)
                                    ' Both bounds are compared by date only, so an absence covers
                                    ' every day from Von through Bis inclusive.
                                    If CDate(currentRow.Item(Query.Abwesenheit_Spalte.Von)).Date <= Stichtag AndAlso
                                       CDate(currentRow.Item(Query.Abwesenheit_Spalte.Bis)).Date >= Stichtag Then
                                        grund = CInt(currentRow.Item(Query.Abwesenheit_Spalte.Grund_ID))
                                        TimeWalker.SetIstOnDay_ByTurnus(CompanyId, user.UserID, Stichtag, grund, Status.ISTZeitStatus.autoOK_Chef)
                                        If DetailedDebug Then WriteDetailedDebugLog("UserID " & user.UserID.ToString & " day " & Stichtag.ToShortDateString &
                                                                                    " - day has absence. (reason: " & grund.ToString & ")")
                                        Exit For
                                    End If
                                Next

                                If grund = Enums.GrundID.Anwesend Then
                                    'Look for repeating deviation
                                    Dim deviationData = Query.Deviation_Rep.GetDeviation_Rep_OnDate(user.UserID, Stichtag)
                                    ' Repeating deviations replace the Turnus booking: every row
                                    ' becomes one manually set Istzeit with times calculated by
                                    ' the employee's KV.
                                    If deviationData.HasRows Then
                                        'Wiederholende Änderungen, eingebaut am 09.09.21
                                        Dim turnus = Query.Turnus.GetKV_OnDate(user.UserID, Stichtag)
                                        Dim KV As New KVItem(CompanyId, turnus)

                                        For Each row As DataRow In deviationData.Rows
                                            ' Columns 1 and 2 supply times of day that are placed
                                            ' on the current day; columns 4 and 5 are passed to
                                            ' CheckForLZ as flags when they equal 1.
                                            Dim result = KV.CheckForLZ(Stichtag.Date + CDate(row(1)).TimeOfDay, Stichtag.Date + CDate(row(2)).TimeOfDay, CInt(row(4)) = 1, CInt(row(5)) = 1)

                                            Query.Terminal.SetISTZeit_Manually(0, user.UserID, result.LZ50, result.LZ75, result.LZ100, result.SZ,
                                                                               CDate(row(1)), CDate(row(2)), CInt(row(3)), CInt(row(6)), Status.ISTZeitStatus.autoOK_Chef)
                                        Next

                                        If DetailedDebug Then WriteDetailedDebugLog("UserID " & user.UserID.ToString & " day " & Stichtag.ToShortDateString &
                                                                        " - day has repeating deviation. (rowcount: " & deviationData.Rows.Count.ToString & ")")

                                    Else
                                        'set istzeit
                                        Try
                                            TimeWalker.SetIstOnDay_ByTurnus(CompanyId, user.UserID, Stichtag, grund, Status.ISTZeitStatus.autoOK_Chef)
                                        Catch ex As Exception
                                            ' With a single employee the error is shown and the
                                            ' run continues with the next day; with several it is
                                            ' logged and rethrown, which ends Run without
                                            ' ProgressCompleted.
                                            If Users.Count = 1 Then
                                                ' Wenn Autobook mit nur einem Mitarbeiter ausgeführt wird, sollte er die Mitteilung bekommen
                                                ShowDialog("AutoBook - " & user.Vorname & user.Nachname & ":" & ex.Message, Base.MessageImage.Information)
                                            Else
                                                If DetailedDebug Then WriteDetailedDebugLog("SetIstOnDay_ByTurnus raised an error: " & ex.ToString)
                                                Throw ex
                                            End If
                                        End Try
                                        If DetailedDebug Then WriteDetailedDebugLog("UserID " & user.UserID.ToString & " day " & Stichtag.ToShortDateString &
                                                                                     " - try book turnus. ")
                                    End If
                                End If
                            End If

                            ' Runs for every day that was not skipped, including holidays and days
                            ' booked from deviations, whenever the company setting is on.
                            If Settings.Settings.Companys(CompanyId).NightshiftBreakIsZa Then
                                Query.Abwesenheit.RefreshNdBreakOnDate(CompanyId, user.UserID, Stichtag)
                            End If
                        End If

                        'Echtzeitbuchungen des Tages abschließen: gebuchte Tage erhalten imp_ok, übersprungene Tage imp_cancel.
                        'Alte Echtzeitbuchungen löschen zuletzt machen sonst löscht setISt die daten aus der Echtzeit
                        If DelEchtzeitBuchungenOnDays Then
                            Dim Statusimp = Status.Import.imp_ok
                            ' Skipped days had existing Istzeiten, so their real-time bookings are
                            ' closed as cancelled instead of processed.
                            If skippedDays Then Statusimp = Status.Import.imp_cancel
                            Query.Terminal.DelEchtzeitBuchungenOnDate(user.UserID, Stichtag, Statusimp)
                        End If

                        If skippedDays Then hasEchtzeit = hasEchtzeit + 1

                        ' Raised once per day, skipped or not, so ProgressDays reaches TotalDays
                        ' for each employee.
                        OnProgressChanged(Me, New AutoBookProgressChangedEventArgs(user, Stichtag, user.Days.First, user.Days.Last, hasEchtzeit, userWalker, Users.Count))
                    Next
                    If DetailedDebug Then WriteDetailedDebugLog("AutoBook done for " & user.FullDescription() & " (" & user.Days.Count & " Tage)")

                End If

            Next


            ' Raised after all employees, or right after a cancel in the delete dialog.
            OnProgressCompleted(Me, cancelArgs)

            If DetailedDebug Then WriteDetailedDebugLog("**** DetailedDebug: AutoBook - Finished ****")

        End Sub

#End Region


#Region " Dialogs from main Thread "

        ''' <summary>
        ''' IgnoreBookedDays is the default and the fallback chosen by ValidateRunVariables.
        ''' </summary>
        Public Enum BookModes
            IgnoreBookedDays = 0
            DeleteBookedDays
            AskForDelete
        End Enum

        ''' <summary>
        ''' Called from Run, possibly on a worker thread; the result is passed back only through
        ''' DeleteDialogResult, which Run reads once Invoke has returned.
        ''' </summary>
        Private Sub ShowDeleteDialog(RowCount As Integer)
            If MDIParent.InvokeRequired Then
                MDIParent.Invoke(Sub() ShowDeleteDialog(RowCount))
            Else
                ' Yes is labelled Ergänzen (keep and add), No is labelled Ersetzen (delete and
                ' replace) and Cancel does nothing, matching the cases in Run.
                DeleteDialogResult = ShowMessage.Question($"Im Zeitraum wurden {RowCount.ToString} Zeiten gefunden.",
                                                        "Ergänzen  - Aktuelle Zeiten behalten und ergänzen" & Environment.NewLine &
                                                        "Ersetzen   - vorhandene Zeiten LÖSCHEN und ersetzen" & Environment.NewLine &
                                                        "Abbrechen - nichts tun", Base.MessageButtons.YesNoCancel, 1,
                                                        Base.MessageImage.Question, "Ergänzen", "Ersetzen", "")

            End If
        End Sub

        ''' <summary>
        ''' Shows a message on the UI thread; Run uses it to report a failed Turnus booking when
        ''' only one employee is booked.
        ''' </summary>
        Private Sub ShowDialog(Message As String, image As Base.MessageImage)
            If MDIParent.InvokeRequired Then
                MDIParent.Invoke(Sub() ShowDialog(Message, image))
            Else
                ShowMessage.Information(Message, image)
            End If
        End Sub

#End Region

    End Class

End Namespace
