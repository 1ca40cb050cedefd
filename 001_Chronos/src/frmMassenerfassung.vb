' Lets a user fill in or delete time records for one employee across a date range, one day at a
' time. OK starts one of two paths: attendance goes to a TimeWalker.AutoBook run that reports
' through its own events, while absence and deletion go to the bwWork background worker. The
' worker and the UI handlers share dStart, dEnde and iSaveCounter, which DoWork sets before any
' progress or completion event reads them. Inputs are locked while work runs, and UnlockControls
' restores them when either path finishes.
Imports System.ComponentModel
Imports System.Data
Imports Base.ShowMessage
Imports Base.Extensions

Public Class frmMassenerfassung

    Private FormReloading As Boolean = True
    ''' <summary>
    ''' Defaults come from Chronos.CurrentUser when the form is built; callers may overwrite them
    ''' before the form loads.
    ''' </summary>
    Private prv_UserID As Integer = Chronos.CurrentUser.UserID
    Public Property UserID() As Integer
        Get
            Return prv_UserID
        End Get
        Set(value As Integer)
            prv_UserID = value
            If UsernameLabel IsNot Nothing Then UsernameLabel.ToolTipText = "Mitarbeiter-Nr: " & value.ToString
        End Set
    End Property
    Private prv_FirmaID As Integer = Chronos.CurrentUser.CompanyID
    Public Property FirmaID() As Integer
        Get
            Return prv_FirmaID
        End Get
        Set(value As Integer)
            prv_FirmaID = value
        End Set
    End Property
    Private prv_EditRights As Boolean = False
    Public Property EditRights() As Boolean
        Get
            Return prv_EditRights
        End Get
        Set(value As Boolean)
            prv_EditRights = value
        End Set
    End Property
    Private prv_EditDays As Integer = 0
    Public Property EditDays() As Integer
        Get
            Return prv_EditDays
        End Get
        Set(value As Integer)
            prv_EditDays = value
        End Set
    End Property
    Private prv_Username As String = Chronos.CurrentUser.Firstname & " " & Chronos.CurrentUser.Lastname
    Public Property Username() As String
        Get
            Return prv_Username
        End Get
        Set(value As String)
            prv_Username = value
            If UsernameLabel IsNot Nothing Then UsernameLabel.Text = value
        End Set
    End Property
    Private prv_UsernameLabel As ToolStripLabel
    Public Property UsernameLabel() As ToolStripLabel
        Get
            Return prv_UsernameLabel
        End Get
        Set(value As ToolStripLabel)
            ' Reassigning Username and UserID pushes the stored values into the new label's text
            ' and tooltip, so a label set after those properties still shows them.
            prv_UsernameLabel = value
            Username = prv_Username
            UserID = prv_UserID
        End Set
    End Property
    Private Sub frmMassenerfassung_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                DialogResult = DialogResult.Cancel
                Me.Close()
        End Select
    End Sub

    Private Sub frmMassenerfassung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        pHeader.BackColor = Base.ColorTable.Background.Form_Light
        tsHeader.BackColor = Base.ColorTable.Background.Form_Light
        lblHeaderText.BackColor = Base.ColorTable.Background.Form_Light
        picHeaderImg.BackColor = Base.ColorTable.Background.Form_Light

        ' Edit rights are granted if the user is currently admin, sysadm or GodMode is on (the
        ' double negation is an OR of the three), or if the user is on the list holding
        ' Rights.Presence.Edit.
        prv_EditRights = Not (Not CurrentUser.IsAdminNow AndAlso Not CurrentUser.IsSysAdm AndAlso Not GUI.mdlnterface.GodMode) OrElse CurrentUser.Rights.GetUserlistByRight(Rights.Presence.Edit).Contains(prv_UserID)
        EditDays = Query.Firma.mdlQuery_Firma.GetEditDays(prv_FirmaID, prv_EditRights)
        UsernameLabel = tslblUsername
        ' Non-admins cannot pick a day after today; admins and sysadms get the picker's full
        ' range.
        dtpBeginn.MaxDate = If(Not CurrentUser.IsAdminNow AndAlso Not CurrentUser.IsSysAdm, Now.Date, DateTimePicker.MaximumDateTime)
        dtpEnde.MaxDate = If(Not CurrentUser.IsAdminNow AndAlso Not CurrentUser.IsSysAdm, Now.Date, DateTimePicker.MaximumDateTime)
        ' The earliest selectable day is EditDays before today, e.g. EditDays = 30 allows going
        ' back 30 days; 0 limits the range to today.
        dtpBeginn.MinDate = Now.AddDays(-EditDays).Date
        dtpEnde.MinDate = Now.AddDays(-EditDays).Date

        FormReloading = False
        DoAutosize()

        FillCB.mdlMySQL.ISTGrund(cbGrund, prv_FirmaID, False, False, False)
    End Sub

    Private Sub DoAutosize()
        ' Places the client area's bottom-right corner just past cmdCancel plus its right and
        ' bottom margins, treating cmdCancel's location as relative to TableLayoutPanel1. It is
        ' called again whenever pbProgress shows or hides.
        Dim s As Point = TableLayoutPanel1.Location + cmdCancel.Location.ToSize + cmdCancel.Size + New Size(cmdCancel.Margin.Right, cmdCancel.Margin.Bottom)
        SetClientSizeCore(s.X, s.Y)
    End Sub

    Private Sub dtpBeginn_ValueChanged(sender As Object, e As EventArgs) Handles dtpBeginn.ValueChanged
    End Sub
    Private Sub dtpEnde_ValueChanged(sender As Object, e As EventArgs) Handles dtpEnde.ValueChanged
    End Sub

    Private Function CheckIfISTZeit_OnDay(ByVal dCurrentDate As Date, dt As DataTable) As Boolean
        If dt.Rows.Count = 0 Then Return False

        For Each r As DataRow In dt.Rows
            ' A day counts as already recorded if any row's column 8 falls on that date; the time
            ' part is ignored on both sides.
            If Convert.ToDateTime(r(8)).Date = dCurrentDate.Date Then Return True
        Next

        Return False
    End Function

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' Disabling the button first stops a second click from starting another run; every early
        ' exit below re-enables it.
        If Not cmdOK.Enabled Then Exit Sub
        cmdOK.Enabled = False

        ' Only the days count: a picker keeps the time of day it was made at.
        If dtpBeginn.Value.Date > dtpEnde.Value.Date Then
            ShowMessage.Information("Das Beginndatum liegt vor dem Endedatum. Vorgang abgebrochen.")
            cmdOK.Enabled = True
            Exit Sub
        End If

        If dtpBeginn.Value > Now.Date OrElse dtpEnde.Value > Now.Date Then 'Datum liegt in der Zukunft
            ' Button2 is the default, so pressing Enter answers No and aborts.
            If ShowMessage.Question("Der ausgewählte Zeitraum liegt in der ZUKUNFT. Es ist nicht empfohlen, Zeiten in der Zukunft zu bestätigen.", "Möchten Sie dennoch fortfahren?", Base.MessageButtons.YesNo, Base.MessageDefaultButton.Button2, Base.MessageImage.Warning) = DialogResult.No Then
                cmdOK.Enabled = True
                Exit Sub
            End If
        End If


        Using New Base.WaitCursor

            pbProgress.Style = ProgressBarStyle.Marquee
            pbProgress.Visible = True
            DoAutosize()
            dtpBeginn.Enabled = False
            dtpEnde.Enabled = False
            cmdOK.Enabled = False
            radAbwesend.Enabled = False
            radAnwesend.Enabled = False
            cbGrund.Enabled = False
            ' cmdCancel stays enabled so it can cancel the background worker.
            radDelete.Enabled = False

            If radAnwesend.Checked Then 'Ist anwesend, Turnus-Zeit eintragen
                Dim AutoBook As New TimeWalker.AutoBook(FirmaID, UserID, dtpBeginn.Value.Date, dtpEnde.Value.Date)
                AddHandler AutoBook.ProgressChanged, AddressOf AutoBook_ProgressChanged
                AddHandler AutoBook.ProgressCompleted, AddressOf AutoBook_ProgressCompleted
                pbProgress.Minimum = 0
                pbProgress.Value = 0
                pbProgress.Style = ProgressBarStyle.Blocks
                ' The bar runs in whole days; AutoBook_ProgressChanged sets its value from the
                ' event's ProgressDays.
                pbProgress.Maximum = dtpBeginn.Value.Date.CountDays(dtpEnde.Value.Date)
                AutoBook.StartAsync(TimeWalker.AutoBook.BookModes.AskForDelete)

            Else 'Ist abwesend
                ' Absence and deletion both run in bwWork_DoWork; radDelete is checked there to
                ' choose between them.
                bwWork.RunWorkerAsync()
            End If

        End Using

    End Sub

    Private AutoBookSkippedDays As Integer = 0
    Private Sub AutoBook_ProgressChanged(sender As Object, e As TimeWalker.AutoBook.AutoBookProgressChangedEventArgs)
        pbProgress.Value = e.ProgressDays
        AutoBookSkippedDays = e.SkippedDays
        pbProgress.Refresh()
    End Sub
    Private Sub AutoBook_ProgressCompleted(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim iMaxDays As Integer = pbProgress.Maximum
        Dim iSkippedDays As Integer = AutoBookSkippedDays
        ' Updated days are the bar maximum minus the last skipped count reported, e.g. 10 days
        ' with 3 skipped shows 7 updated.
        Dim iUpdatedDays As Integer = iMaxDays - iSkippedDays
        If Not e.Cancel Then
            Dim sMsg As String = "MASSENERFASSUNG ABGESCHLOSSEN. " & Environment.NewLine
            sMsg &= Environment.NewLine & "(Aktualisiert: " & iUpdatedDays.ToString
            sMsg &= ", Überprungen: " & iSkippedDays.ToString
            sMsg &= ", Gesamt: " & iMaxDays.ToString & ")"
            ShowMessage.Information(sMsg)
        Else
            ShowMessage.Information("Vorgang abgebrochen.")
        End If
        UnlockControls()
    End Sub

    Private Function CurrentGrund() As Enums.GrundID
        ' DoWork calls this on the worker thread, so the combo box read is marshalled to the UI
        ' thread and the boxed result converted back.
        If Me.InvokeRequired Then
            Return Me.Invoke(Function() CurrentGrund())
        End If

        Return CType(cbGrund.SelectedValue, Enums.GrundID)
    End Function

    Private dStart As Date
    Private dEnde As Date
    Private dCount As Date
    Private bDeleteOldISTZeiten As Boolean = False
    Private iSaveCounter As Integer
    ''' <summary>
    ''' Runs on the worker thread. In delete mode e.Result is never set, so RunWorkerCompleted
    ''' converts it to DialogResult.None, and no day-count message follows the delete messages.
    ''' </summary>
    Private Sub bwWork_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwWork.DoWork
        Dim iResult As Integer = 0
        bDeleteOldISTZeiten = False
        dStart = dtpBeginn.Value
        dEnde = dtpEnde.Value
        ' dStart and dEnde are stored in fields because bwWork_ProgressChanged reads them to size
        ' the bar.
        dCount = dStart

        Dim dt As DataTable = Query.Terminal.mdlQuery_Terminal.GetISTZeitenBetweenDates(prv_UserID, dStart, dEnde)

        If radDelete.Checked Then 'Löschen wenn gewünscht

            If dt.HasRows AndAlso System.Windows.Forms.DialogResult.Yes = ShowMessage.Question("Im Zeitraum wurden " & dt.Rows.Count & " Zeiten gefunden.", "Zeiten löschen?", Base.MessageButtons.YesNo, Base.MessageDefaultButton.Button2, Base.MessageImage.Information) Then
                iResult = Query.Terminal.mdlQuery_Terminal.DelISTZeitenBetweenDates(prv_UserID, dStart, dEnde, "frmMassenerfassung")
                ShowMessage.Information("Alle Zeiten im angegebenen Zeitraum wurden gelöscht. ")
                DialogResult = DialogResult.OK
            ElseIf dt.Rows.Count = 0 Then
                ShowMessage.Information("Im angegebenen Zeitraum wurden keine Zeiten gefunden.")
            End If

        Else
            'Wenn bereits Zeiten vorhanden sind, dann fragen, ob löschen und NEU eintragen
            e.Result = DialogResult.Yes

            If dt.HasRows Then
                Dim auswahl As DialogResult = ShowMessage.Question("Im Zeitraum wurden " & dt.Rows.Count & " Zeiten gefunden.", "Ergänzen  - Aktuelle Zeiten behalten und ergänzen" & Environment.NewLine & "Ersetzen   - vorhandene Zeiten LÖSCHEN und ersetzen" & Environment.NewLine & "Abbrechen - nichts tun", Base.MessageButtons.YesNoCancel, Base.MessageDefaultButton.Button1, Base.MessageImage.Information, "Ergänzen", "Ersetzen", "")
                e.Result = auswahl
                Select Case auswahl
                    Case DialogResult.Yes 'Ergänzen
                        bDeleteOldISTZeiten = False
                    Case DialogResult.No 'Ersetzen
                        ' Replace deletes the whole range up front, so every non-skipped day is
                        ' written again regardless of the earlier rows.
                        iResult = Query.Terminal.mdlQuery_Terminal.DelISTZeitenBetweenDates(prv_UserID, dStart, dEnde, "frmMassenerfassung")
                        bDeleteOldISTZeiten = True
                    Case DialogResult.Cancel 'Abbrechen
                        'Not Deleted
                        Exit Sub
                End Select
            End If

            iSaveCounter = 0
            Try
                ' Both ends are inclusive: 1st to 3rd visits three days.
                While Not dCount.Date > dEnde.Date
                    ' Cancellation is checked once per day, so a day already being written still
                    ' finishes.
                    If bwWork.CancellationPending Then
                        e.Cancel = True
                        Exit While
                    End If

                    ' Only days for which GetFeiertag(False) returns an empty result are written;
                    ' other days are passed over but still advance the progress.
                    If dCount.GetFeiertag(False).Length = 0 Then

                        'IST AUFZEICHNEN AKTIV
                        If bDeleteOldISTZeiten Or (Not bDeleteOldISTZeiten AndAlso Not CheckIfISTZeit_OnDay(dCount, dt)) Then
                            Dim iGrundID As Integer = CurrentGrund()
                            Dim bRadAbwesendCheckedLCL As Boolean = radAbwesend.Checked
                            ' The selected reason is stored when radAbwesend is checked, otherwise
                            ' GrundID.Anwesend.
                            Dim ok As Boolean = TimeWalker.TimeWalker.SetIstOnDay_ByTurnus(prv_FirmaID, prv_UserID, dCount, If(radAbwesend.Checked, iGrundID, Enums.GrundID.Anwesend), Status.ISTZeitStatus.autoOK_User)
                            ' A failed write ends the whole run at the next check, leaving the
                            ' days already written in place.
                            If Not ok Then iResult = -1
                            iSaveCounter += 1
                        End If

                        'IST AUFZEICHNEN: FEHLER
                        If iResult = -1 Then
                            ShowMessage.Information("Unbehandelte Ausnahme beim Speichern der IST-Zeiten.", Base.MessageImage.Error)
                            Exit Sub
                        End If
                    End If

                    dCount = dCount.AddDays(1)
                    ' Reports the number of days done, not a percentage: after the 1st of a
                    ' 1st–3rd range the value is 1, and the last report equals the bar maximum of
                    ' 3.
                    bwWork.ReportProgress(CInt(DateDiff(DateInterval.Day, dStart.Date, dCount.Date)))
                End While

            Catch ex As Exception

                ShowMessage.Exception(ex, dCount.ToString("dd.MM.yyyy") & " konnte nicht aktualisiert werden.")

            End Try

        End If

    End Sub

    Private Sub bwWork_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwWork.ProgressChanged
        ' The first report switches the marquee to a day-based bar: for the 1st–3rd, DateDiff
        ' gives 2, so the maximum is 3.
        If pbProgress.Style = ProgressBarStyle.Marquee Then
            pbProgress.Style = ProgressBarStyle.Blocks
            Dim iDF As Integer = CInt(DateDiff(DateInterval.Day, dStart.Date, dEnde.Date))
            pbProgress.Value = 0
            pbProgress.Maximum = iDF + 1
        End If
        pbProgress.Value = e.ProgressPercentage
    End Sub

    Private Sub bwWork_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwWork.RunWorkerCompleted
        UnlockControls()

        If e.Error IsNot Nothing Then
            ShowMessage.Exception(e.Error, "Massenerfassung konnte nicht ausgeführt werden.")
            Exit Sub
        End If

        ' Reading e.Result after a cancellation throws, so a cancelled run is treated as Yes to
        ' reach the partial-count message.
        Dim iResult As DialogResult = If(e.Cancelled, DialogResult.Yes, CType(e.Result, DialogResult))
        Select Case iResult
            Case DialogResult.Yes, DialogResult.No
                If e.Cancelled Then
                    ShowMessage.Information("Aktion wurde unterbrochen. " & iSaveCounter.ToString & " Tage wurden bereits aktualisiert. ")
                Else
                    ShowMessage.Information(iSaveCounter.ToString & " Tage wurden aktualisiert. ")
                    ' On a form shown as a dialog, setting DialogResult closes it.
                    DialogResult = DialogResult.OK
                End If
        End Select
    End Sub

    Private Sub UnlockControls()
        pbProgress.Visible = False
        DoAutosize()
        dtpBeginn.Enabled = True
        dtpEnde.Enabled = True
        cmdOK.Enabled = True
        cmdCancel.Enabled = True
        radAbwesend.Enabled = True
        radAnwesend.Enabled = True
        ' The reason list stays usable only while absence is chosen, the same rule
        ' radAbwesend_CheckedChanged applies.
        cbGrund.Enabled = radAbwesend.Checked
        radDelete.Enabled = True
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        If bwWork.IsBusy Then
            ' The worker stops at its next daily check; cmdCancel is disabled until UnlockControls
            ' re-enables it after completion.
            bwWork.CancelAsync()
            cmdCancel.Enabled = False
        Else
            DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    Private Sub radAbwesend_CheckedChanged(sender As Object, e As EventArgs) Handles radAbwesend.CheckedChanged
        cbGrund.Enabled = radAbwesend.Checked
    End Sub
End Class
