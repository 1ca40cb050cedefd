Imports Base
Imports Base.Extensions
Imports Base.ShowMessage
Imports Chronos.Absences
Imports Chronos.Query.Abwesenheit

''' <summary>
''' Requests or edits one absence of an employee: whole days from Beginn to Ende with a reason from
''' istgrund. A request is saved as Erstellt and waits in frmAbwesenheitBestaetigen; whoever may
''' confirm the employee's absences can save it confirmed at once.
''' </summary>
Public Class frmAbwesenheitEdit

    Private ReadOnly prv_Absence As Absence

#Region "Initialisation"

    ''' <summary>
    ''' ID 0 (or an ID that no longer exists) starts a new absence for userId.
    ''' </summary>
    Public Sub New(id As Integer, userId As Integer, userName As String, companyId As Integer)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.UserID = userId
        Me.Username = userName
        Me.CompanyId = companyId
        If id > 0 Then prv_Absence = Absence.Load(id)
        ' UserID goes in before any date, so the target hours are summed for this employee.
        If prv_Absence Is Nothing Then prv_Absence = New Absence With {.UserID = userId, .Status = AbsenceState.Erstellt}
    End Sub

    Private Sub frmAbwesenheitEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ATFormReloading = True
        BackColor = ColorTable.Background.Form_Light
        pnlMain.BackColor = ColorTable.Background.Form_Light
        Text = If(prv_Absence.Id = 0, "Abwesenheit beantragen", "Abwesenheit bearbeiten") & " - " & Username

        FillCB.ISTGrund(cbGrund, CompanyId, True, False, False)
        FillCB.Enum(cbKomSichtbarkeit, ToDataTable(CommentVisibilityTypes.Private), False)

        ' Whoever may confirm this employee's absences saves confirmed unless they untick it.
        ckAutoConfirm.Visible = CurrentUser.Rights.HasRightForUser(Rights.Absence.Confirm, UserID)
        ckAutoConfirm.Checked = ckAutoConfirm.Visible

        With prv_Absence
            cbGrund.SelectedValue = CInt(.AbsenceID)
            dtpBeginn.Value = .Begin
            dtpEnde.Value = .End
            txtKommentar.Text = .Comment
            cbKomSichtbarkeit.SelectedValue = CInt(.CommentVisibility)
            lblStatus.Text = "Status: " & If(.Id = 0, "neu", .StatusName)
            If .Id > 0 Then tipInfo.SetToolTip(lblStatus, .CreateAndUpdateText)
        End With
        ATFormReloading = False

        ShowDays()
        ShowVacation()
    End Sub

    Private Sub frmAbwesenheitEdit_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape reaches the form because KeyPreview is on.
        If e.KeyCode = Keys.Escape Then cmdCancel.PerformClick()
    End Sub

#End Region

#Region "Form Functions"

    ''' <summary>
    ''' Keeps Ende on or after Beginn: moving one past the other pulls the other along.
    ''' </summary>
    Private Sub dtp_ValueChanged(sender As Object, e As EventArgs) Handles dtpBeginn.ValueChanged, dtpEnde.ValueChanged
        If ATFormReloading Then Exit Sub
        If dtpBeginn.Value.Date > dtpEnde.Value.Date Then
            If sender Is dtpBeginn Then dtpEnde.Value = dtpBeginn.Value Else dtpBeginn.Value = dtpEnde.Value
            Exit Sub
        End If
        ShowDays()
        ShowVacation()
    End Sub

    Private Sub cbGrund_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbGrund.SelectedIndexChanged
        If Not ATFormReloading Then ShowVacation()
    End Sub

    ''' <summary>
    ''' Days of the range and the target hours the employee's rota has in it.
    ''' </summary>
    Private Sub ShowDays()
        prv_Absence.Begin = dtpBeginn.Value.Date
        prv_Absence.End = dtpEnde.Value.Date
        lblTage.Text = $"{prv_Absence.DiffDays} Tag(e), Sollzeit {prv_Absence.Sollzeit:F2} Std."
    End Sub

    ''' <summary>
    ''' For leave, the vacation account as the account block shows it, and the expected balance on
    ''' the last day of the range.
    ''' </summary>
    Private Sub ShowVacation()
        lblUrlaub.Visible = CInt(If(cbGrund.SelectedValue, 0)) = GrundID.Urlaub
        If Not lblUrlaub.Visible Then Exit Sub
        Dim block As DataTable = GetAbwesenheitsblockByMA(UserID, Now.Date)
        If Not block.HasRows Then Exit Sub
        Dim konto As Decimal = Vacation.Vacation.ToRoundedValue(CDec(block.Rows(0)(enGetAbwesenheitsblockByMA.Konto_URL)), CompanyId)
        Dim geplant As Decimal = CDec(block.Rows(0)(enGetAbwesenheitsblockByMA.Planned_URL))
        lblUrlaub.Text = $"Urlaubskonto: {konto:F2}, geplant: {geplant:F2}, offen: {konto - geplant:F2}" & Environment.NewLine &
                         $"Voraussichtlicher Urlaub am {dtpEnde.Value:d}: {GetVacSaldoUntilDay(UserID, dtpEnde.Value.Date):F2}"
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

#End Region

#Region "Saving"

    Private Sub cmdSpeichern_Click(sender As Object, e As EventArgs) Handles cmdSpeichern.Click
        If CInt(If(cbGrund.SelectedValue, 0)) <= 0 Then
            ShowMessage.Information("Bitte einen Abwesenheitsgrund auswählen.")
            Exit Sub
        End If
        ' Another absence (rejected ones aside) in the range blocks the save; the own row does not.
        If GetAbwesenheitExists_BetweenDates(UserID, dtpBeginn.Value.Date, dtpEnde.Value.Date, prv_Absence.Id) Then
            ShowMessage.Information("Im gewählten Zeitraum ist bereits eine Abwesenheit eingetragen.")
            Exit Sub
        End If

        Try
            With prv_Absence
                .UserID = UserID
                .Begin = dtpBeginn.Value.Date
                .End = dtpEnde.Value.Date
                .AbsenceID = CType(CInt(cbGrund.SelectedValue), GrundID)
                .Comment = txtKommentar.Text.Trim
                .CommentVisibility = CType(CInt(cbKomSichtbarkeit.SelectedValue), CommentVisibilityTypes)
                ' Every save is a (new) request unless it is confirmed at once; 1.1.1900 is the
                ' program's "not confirmed".
                If ckAutoConfirm.Visible AndAlso ckAutoConfirm.Checked Then
                    If .Status <> AbsenceState.ChefBestaetigt Then .AdminConfirmed = Now
                    .Status = AbsenceState.ChefBestaetigt
                Else
                    .Status = AbsenceState.Erstellt
                    .AdminConfirmed = #1/1/1900#
                End If
            End With

            If Not prv_Absence.Save() Then
                ShowMessage.Information("Die Abwesenheit konnte nicht gespeichert werden.")
                Exit Sub
            End If
            If prv_Absence.Status = AbsenceState.ChefBestaetigt Then BookConfirmed(prv_Absence, CompanyId, UserID, Username)

            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler beim Speichern der Abwesenheit.")
        End Try
    End Sub

    ''' <summary>
    ''' After a confirmation (frmAbwesenheitBestaetigen): a confirmed absence that has begun is
    ''' offered for booking into the time sheet.
    ''' </summary>
    Public Shared Sub RefreshDataAfterConfirm(szId As Integer, companyId As Integer, mId As Integer, mName As String, state As AbsenceState)
        If state <> AbsenceState.ChefBestaetigt Then Exit Sub
        Dim abs As Absence = Absence.Load(szId)
        If abs IsNot Nothing Then BookConfirmed(abs, companyId, mId, mName)
    End Sub

    ''' <summary>
    ''' Only an absence beginning today or earlier is offered, and only on Yes.
    ''' </summary>
    Private Shared Sub BookConfirmed(abs As Absence, companyId As Integer, userId As Integer, userName As String)
        If abs.Begin.Date > Now.Date Then Exit Sub
        If ShowMessage.Question($"Die Abwesenheit von {userName} ({abs.AbsenceName}: {abs.Begin:d} - {abs.End:d}) beginnt in der Vergangenheit oder heute.",
                               "Soll sie gleich in den Monatszettel gebucht werden?", MessageButtons.YesNo, MessageDefaultButton.Button1) = DialogResult.Yes Then
            BookAbsence(companyId, userId, abs.Id, abs.Begin, abs.End, True)
        End If
    End Sub

    ''' <summary>
    ''' Books the days of a confirmed absence up to today through AutoBook, which asks whether times
    ''' already on those days are kept or replaced. With closeWhenDone, an absence booked to its
    ''' last day becomes Gebucht. False when the user cancelled.
    ''' </summary>
    Friend Shared Function BookAbsence(companyId As Integer, userId As Integer, absenceId As Integer, begin As Date, [end] As Date, closeWhenDone As Boolean) As Boolean
        Dim cancelled As Boolean = False
        Dim booker As New TimeWalker.AutoBook(companyId, userId, begin.Date, If([end].Date > Now.Date, Now.Date, [end].Date))
        AddHandler booker.ProgressCompleted, Sub(s, e) cancelled = e.Cancel
        booker.Start(TimeWalker.AutoBook.BookModes.AskForDelete)
        If cancelled Then Return False
        If closeWhenDone AndAlso [end].Date <= Now.Date Then SetAbwesenheitStatus(absenceId, AbsenceState.Gebucht, "frmAbwesenheitEdit")
        Return True
    End Function

#End Region

End Class
