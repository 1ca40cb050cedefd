Imports Base
Imports Base.Extensions
Imports Base.ShowMessage
Imports Chronos.Deviations
Imports Chronos.Query.Turnus
Imports Chronos.Query.Deviation_Rep
Imports Chronos.Query.Mail

''' <summary>
''' Lists the deviation requests and deletion requests (one-day and repeating deviations) the
''' current user may approve, and handles approval, rejection and notification, as
''' frmAbwesenheitBestaetigen does for absences.
''' </summary>
Public Class frmSollOhneTurnusBestaetigen

#Region "Initialisation"

    ''' <summary>
    ''' AutoGenerateColumns is off, so the grids show only their designer columns. The option
    ''' checkboxes are set from the user's settings while ATFormReloading is True, so their
    ''' CheckedChanged handlers do not write the values straight back.
    ''' </summary>
    Private Sub frmSollOhneTurnusBestaetigen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackColor = ColorTable.Background.Form_Light
        tsHeader.BackColor = ColorTable.Background.Form_Light
        CompanyIDLabel = tslblFirmaID
        dgOnce.AutoGenerateColumns = False
        dgRep.AutoGenerateColumns = False

        ATFormReloading = True
        mickCommentOnOK.Checked = CurrentUser.Settings.SollOhneTurnus.CommentOnOK
        mickCommentOnCancel.Checked = CurrentUser.Settings.SollOhneTurnus.CommentOnCancel
        ATFormReloading = False
    End Sub

    Private Sub frmSollOhneTurnusBestaetigen_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Paints the form before the blocking data load.
        Refresh()
        ReloadForm()
    End Sub

#End Region

#Region "Form Functions"

    ''' <summary>
    ''' Rebuilds both lists from the database, filters them to the employees the user may handle,
    ''' fills the display columns, and updates the tab captions and the menu badge.
    ''' </summary>
    Public Sub ReloadForm()
        Using New WaitCursor
            ATFormReloading = True
            tscmdRefresh.Enabled = False

            ' Admins see every request; others only those of employees whose deviations they may
            ' confirm.
            Dim allowed As List(Of Integer) = CurrentUser.Rights.GetUserlistByRight(Rights.Deviation.Confirm)

            Dim dtOnce As DataTable = GetSollOhneTurnus_ChefList(CompanyId)
            ' Runs backwards because removing a row while counting forward shifts the later rows
            ' down. For example, removing index 2 of 5 moves the old index 3 into 2, and a forward
            ' loop would skip it.
            For i As Integer = dtOnce.Rows.Count - 1 To 0 Step -1
                Dim row As DataRow = dtOnce.Rows(i)
                ' A row stays when the user is an admin right now or its employee is in the
                ' allowed list. Only the rows that stay get their display columns filled.
                If Not CurrentUser.IsAdminNow AndAlso Not allowed.Contains(CInt(row(enGetSollOhneTurnus_ChefList.MitarbeiterID))) Then
                    dtOnce.Rows.Remove(row)
                Else
                    ' "dddd" writes the full weekday name of the request date in the current
                    ' culture into the Wochentag column.
                    row(enGetSollOhneTurnus_ChefList.Wochentag) = CDate(row(enGetSollOhneTurnus_ChefList.Tagesdatum)).ToString("dddd")
                    ' The stored status number is cast to DeviationState and shown as that value's
                    ' description.
                    row(enGetSollOhneTurnus_ChefList.StatusFull) = CType(CInt(row(enGetSollOhneTurnus_ChefList.Status)), DeviationState).GetEnumDescription()
                End If
            Next
            ' Bound only after filtering, so the grid never shows the rows that were removed.
            dgOnce.DataSource = dtOnce
            dgOnce.AutoResizeColumns()

            Dim dtRep As DataTable = GetDeviation_Rep_CompList(CompanyId)
            For i As Integer = dtRep.Rows.Count - 1 To 0 Step -1
                Dim row As DataRow = dtRep.Rows(i)
                If Not CurrentUser.IsAdminNow AndAlso Not allowed.Contains(CInt(row(enGetDeviation_Rep_CompList.MAID))) Then
                    dtRep.Rows.Remove(row)
                Else
                    row(enGetDeviation_Rep_CompList.StatusFull) = CType(CInt(row(enGetDeviation_Rep_CompList.Status)), DeviationState).GetEnumDescription()
                End If
            Next
            dgRep.DataSource = dtRep
            dgRep.AutoResizeColumns()

            ' The tab captions show how many requests each list holds.
            tpOnce.Text = $"Einmalig ({dgOnce.RowCount})"
            tpRep.Text = $"Zyklisch ({dgRep.RowCount})"
            ' The badge counts what this user can act on, as the login does.
            If MDIParent.tsmiNewRequestsDeviation.Available Then MDIParent.tsmiNewRequestsDeviation.Value = dgOnce.RowCount + dgRep.RowCount

            tscmdRefresh.Enabled = True
            ATFormReloading = False
        End Using
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Shared Function CurrentRow(dg As DataGridView) As DataRow
        ' Returns Nothing when the grid has no current row; every accept and deny method exits in
        ' that case.
        Return DirectCast(dg.CurrentRow?.DataBoundItem, DataRowView)?.Row
    End Function

    ''' <summary>
    ''' Lets the manager adjust the comment before sending; False when the input box was cancelled.
    ''' </summary>
    Private Shared Function AskComment(action As String, ByRef kommentar As String) As Boolean
        ' The box is prefilled with the current comment.
        Dim ibr As InputBoxResult = ShowMessage.Inputbox($"Klicken Sie OK um die Turnusabweichung zu {action}." & Environment.NewLine &
                                                         Environment.NewLine & "Vorher können Sie den Kommentar anpassen:",
                                                         MessageImage.Question, kommentar, 255)
        ' On cancel, kommentar keeps its old value and the caller aborts the whole action.
        If ibr.DialogResult <> DialogResult.OK Then Return False
        ' Only an OK replaces the caller's comment, with surrounding blanks trimmed.
        kommentar = ibr.Result.Trim
        Return True
    End Function

#End Region

#Region "Confirm and deny"

    Private Sub tscmdAccept_Click(sender As Object, e As EventArgs) Handles tscmdAccept.Click
        ' Any tab other than tpRep acts on the one-day list.
        If tcDeviations.SelectedTab Is tpRep Then AcceptRep() Else AcceptOnce()
    End Sub

    Private Sub tscmdDeny_Click(sender As Object, e As EventArgs) Handles tscmdDeny.Click
        If tcDeviations.SelectedTab Is tpRep Then DenyRep() Else DenyOnce()
    End Sub

    ''' <summary>
    ''' Handles two kinds of row. A deletion request removes the deviation after a Yes. Any other
    ''' status is confirmed, with an optional comment prompt.
    ''' </summary>
    Private Sub AcceptOnce()
        Dim row As DataRow = CurrentRow(dgOnce)
        If row Is Nothing Then Exit Sub
        Dim uid As Integer = CInt(row(enGetSollOhneTurnus_ChefList.MitarbeiterID))
        Dim day As Date = CDate(row(enGetSollOhneTurnus_ChefList.Tagesdatum)).Date

        If CInt(row(enGetSollOhneTurnus_ChefList.Status)) = DeviationState.UserDelRequest Then
            If DialogResult.Yes <> ShowMessage.Question("Dies ist eine Löschanfrage vom Benutzer.", "Turnusabweichung wirklich entfernen?",
                                                        MessageButtons.YesNo, MessageDefaultButton.Button2, MessageImage.Question) Then Exit Sub
            ' The notification and the reload happen only when the delete reports success.
            If DelSollOhneTurnus_OnDate(uid, day) Then
                SendNotificationOnce(row, "Löschung der Turnusabweichung wurde bestätigt.")
                ' As in frmSollOhneTurnus: a day that may already be booked is rebooked by rota on Yes.
                If day <= Now.Date AndAlso ShowMessage.Question("Turnusabweichung in der Vergangenheit oder heute gelöscht.", "Soll die Änderung in den Monatszettel übernommen werden?",
                                                                 MessageButtons.YesNo, MessageDefaultButton.Button2, MessageImage.None) = DialogResult.Yes Then
                    ' Covers the single day from day to day.
                    Dim ab As New TimeWalker.AutoBook(CompanyId, uid, day, day)
                    ab.Start(TimeWalker.AutoBook.BookModes.DeleteBookedDays)
                End If
                ReloadForm()
            End If
        Else
            ' ToString turns a DBNull comment into an empty string.
            Dim kommentar As String = row(enGetSollOhneTurnus_ChefList.Kommentar).ToString
            ' With the option off, the stored comment is kept and no prompt appears.
            If mickCommentOnOK.Checked AndAlso Not AskComment("bestätigen", kommentar) Then Exit Sub
            If SetSollOhneTurnus_StatusMitKommentar(uid, kommentar, day, DeviationState.ChefBestaetigt, Name) Then
                ' Written back to the row before SendNotificationOnce runs, because the mail reads
                ' the comment from the row.
                row(enGetSollOhneTurnus_ChefList.Kommentar) = kommentar
                ' Offers to book a confirmed day of today or earlier.
                frmSollOhneTurnusEdit.RefreshDataAfterConfirm(CompanyId, uid, day, 0, False)
                SendNotificationOnce(row, "Turnusabweichung wurde bestätigt.")
                ReloadForm()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors AcceptOnce. A denied deletion request only sets the status back. A denied request
    ''' gets the optional comment and the status ChefAbgelehnt.
    ''' </summary>
    Private Sub DenyOnce()
        Dim row As DataRow = CurrentRow(dgOnce)
        If row Is Nothing Then Exit Sub
        Dim uid As Integer = CInt(row(enGetSollOhneTurnus_ChefList.MitarbeiterID))
        Dim day As Date = CDate(row(enGetSollOhneTurnus_ChefList.Tagesdatum)).Date

        If CInt(row(enGetSollOhneTurnus_ChefList.Status)) = DeviationState.UserDelRequest Then
            ' Nothing is deleted: the deviation goes back to confirmed, as if no request was made.
            If SetSollOhneTurnus_Status(uid, day, DeviationState.ChefBestaetigt, Name) Then
                SendNotificationOnce(row, "Löschung der Turnusabweichung wurde abgelehnt.")
                ReloadForm()
            End If
        Else
            Dim kommentar As String = row(enGetSollOhneTurnus_ChefList.Kommentar).ToString
            If mickCommentOnCancel.Checked AndAlso Not AskComment("ablehnen", kommentar) Then Exit Sub
            If SetSollOhneTurnus_StatusMitKommentar(uid, kommentar, day, DeviationState.ChefAbgelehnt, Name) Then
                ' As in AcceptOnce, the row gets the new comment so the mail carries it.
                row(enGetSollOhneTurnus_ChefList.Kommentar) = kommentar
                SendNotificationOnce(row, "Turnusabweichung wurde abgelehnt.")
                ReloadForm()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeating deviations get no comment prompt. A deletion request is removed after a Yes, and
    ''' any other status is set to ChefBestaetigt.
    ''' </summary>
    Private Sub AcceptRep()
        Dim row As DataRow = CurrentRow(dgRep)
        If row Is Nothing Then Exit Sub
        Dim id As Integer = CInt(row(enGetDeviation_Rep_CompList.ID))

        If CInt(row(enGetDeviation_Rep_CompList.Status)) = DeviationState.UserDelRequest Then
            If DialogResult.Yes <> ShowMessage.Question("Dies ist eine Löschanfrage vom Benutzer.", "Zyklische Turnusabweichung wirklich entfernen?",
                                                        MessageButtons.YesNo, MessageDefaultButton.Button2, MessageImage.Question) Then Exit Sub
            If DelDeviation_Rep(id) Then
                SendNotificationRep(row, "Löschung der zyklischen Turnusabweichung wurde bestätigt.")
                ReloadForm()
            End If
        ElseIf SetDeviation_Rep_State(id, DeviationState.ChefBestaetigt, False, True) Then
            ' Uses the first day of the range and the deviation's id; True marks it as repeating,
            ' unlike the call for one-day rows.
            frmSollOhneTurnusEdit.RefreshDataAfterConfirm(CompanyId, CInt(row(enGetDeviation_Rep_CompList.MAID)), CDate(row(enGetDeviation_Rep_CompList.Beginn)), id, True)
            SendNotificationRep(row, "Zyklische Turnusabweichung wurde bestätigt.")
            ReloadForm()
        End If
    End Sub

    Private Sub DenyRep()
        Dim row As DataRow = CurrentRow(dgRep)
        If row Is Nothing Then Exit Sub
        ' Decides both the new status and the text of the mail.
        Dim delRequest As Boolean = CInt(row(enGetDeviation_Rep_CompList.Status)) = DeviationState.UserDelRequest
        ' A denied deletion request leaves the deviation confirmed.
        If SetDeviation_Rep_State(CInt(row(enGetDeviation_Rep_CompList.ID)), If(delRequest, DeviationState.ChefBestaetigt, DeviationState.ChefAbgelehnt), False, False) Then
            SendNotificationRep(row, If(delRequest, "Löschung der zyklischen Turnusabweichung wurde abgelehnt.", "Zyklische Turnusabweichung wurde abgelehnt."))
            ReloadForm()
        End If
    End Sub

#End Region

#Region "Notification"

    ''' <summary>
    ''' Message to the employee after a one-day deviation was changed by someone else (frmSollOhneTurnusEdit),
    ''' when the company has planner notifications on; lists the deviation's times of that day.
    ''' </summary>
    Public Shared Sub SendNotificationDevOnce(companyId As Integer, fromUser As Integer, toUser As Integer, text As String, day As Date)
        ' Sends nothing when the user changed their own deviation or the company has planner
        ' notifications off.
        If fromUser = toUser OrElse Not Settings.Settings.Companys(companyId).NotifyPlannerChanges Then Exit Sub
        Dim lines As DataTable = GetSollOhneTurnus_OnDate(toUser, day)
        ' One line per entry of that day, as "Beginn-Ende (name)". It uses the job name when
        ' TaetigkeitID is above 0; otherwise, as with an id of 0, it uses the reason name.
        Dim times As String = String.Join(Environment.NewLine, lines.Rows.Cast(Of DataRow).Select(
            Function(r) $"{r(enGetSollOhneTurnus_OnDate.Beginn)}-{r(enGetSollOhneTurnus_OnDate.Ende)} (" &
                        If(CInt(r(enGetSollOhneTurnus_OnDate.TaetigkeitID)) > 0, r(enGetSollOhneTurnus_OnDate.TaetigkeitName), r(enGetSollOhneTurnus_OnDate.GrundName)).ToString & ")"))
        ' The comment comes from the first entry; with no entries it stays empty, and SendDevMail
        ' then leaves it out.
        Dim comment As String = If(lines.HasRows, lines.Rows(0)(enGetSollOhneTurnus_OnDate.Kommentar).ToString, String.Empty)
        SendDevMail(fromUser, toUser, $"Turnusabweichung: {day:d}", text, $"Datum:{vbTab}{vbTab}{day:d}", times, comment)
    End Sub

    ''' <summary>
    ''' Answers to requests go out only when the company has request notifications on; the
    ''' recipient is the employee of the row, the sender the logged-in user.
    ''' </summary>
    Private Sub SendNotificationOnce(row As DataRow, text As String)
        If Not Settings.Settings.Companys(CompanyId).NotifyRequestChanges Then Exit Sub
        Dim day As Date = CDate(row(enGetSollOhneTurnus_ChefList.Tagesdatum))
        ' Sent from the logged-in user to the employee of the row; the times and comment come from
        ' the row's own columns.
        SendDevMail(UserID, CInt(row(enGetSollOhneTurnus_ChefList.MitarbeiterID)), $"Turnusabweichung: {day:d}", text,
                    $"Datum:{vbTab}{vbTab}{day:d}", row(enGetSollOhneTurnus_ChefList.Zeiten).ToString, row(enGetSollOhneTurnus_ChefList.Kommentar).ToString)
    End Sub

    Private Sub SendNotificationRep(row As DataRow, text As String)
        If Not Settings.Settings.Companys(CompanyId).NotifyRequestChanges Then Exit Sub
        ' The subject shows the whole range. The body lists begin, end and the interval in days,
        ' with tabs aligning the labels.
        Dim von As Date = CDate(row(enGetDeviation_Rep_CompList.Beginn)), bis As Date = CDate(row(enGetDeviation_Rep_CompList.Ende))
        SendDevMail(UserID, CInt(row(enGetDeviation_Rep_CompList.MAID)), $"Zyklische Turnusabweichung: {von:d} - {bis:d}", text,
                    $"Beginn:{vbTab}{von:d}" & Environment.NewLine & $"Ende:{vbTab}{vbTab}{bis:d}" & Environment.NewLine &
                    $"Intervall:{vbTab}{row(enGetDeviation_Rep_CompList.Intervall)} Tag(e)",
                    row(enGetDeviation_Rep_CompList.Zeiten).ToString, row(enGetDeviation_Rep_CompList.Kommentar).ToString)
    End Sub

    Private Shared Sub SendDevMail(fromUser As Integer, toUser As Integer, topic As String, text As String, dates As String, times As String, comment As String)
        ' The layout is: text, a blank line, the date lines, "Zeiten:", then one line per time
        ' entry.
        Dim body As String = text & Environment.NewLine & Environment.NewLine & dates & Environment.NewLine & "Zeiten:" & Environment.NewLine & times
        ' The comment is added only when there is one.
        If comment <> String.Empty Then body &= Environment.NewLine & "Kommentar:" & vbTab & comment
        ' Passes the body's character count as the length, and a one-element recipient array
        ' holding only the employee.
        SetMail(0, topic, body, CUInt(body.Length), fromUser, 0, 0, {toUser})
    End Sub

#End Region

#Region "Options"

    Private Sub mickCommentOnOK_CheckedChanged(sender As Object, e As EventArgs) Handles mickCommentOnOK.CheckedChanged
        ' Stored only for changes made by the user, not for those made while the form loads.
        If Not ATFormReloading Then CurrentUser.Settings.SollOhneTurnus.CommentOnOK = mickCommentOnOK.Checked
    End Sub

    Private Sub mickCommentOnCancel_CheckedChanged(sender As Object, e As EventArgs) Handles mickCommentOnCancel.CheckedChanged
        If Not ATFormReloading Then CurrentUser.Settings.SollOhneTurnus.CommentOnCancel = mickCommentOnCancel.Checked
    End Sub

#End Region

End Class
