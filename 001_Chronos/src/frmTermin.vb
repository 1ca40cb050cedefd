' Edits one calendar appointment in a dialog. The constructor copies the given CalendarItem's
' times, subject, body, editor details and colors into the controls, and the save button writes
' them back into that same item. The caller reads the outcome from DialogResult: OK after saving,
' and Cancel after the cancel button or Escape. The two date pickers keep the start no later than
' the end by moving the other picker one hour away.
Imports System.Windows.Forms.Calendar
Imports Base.Extensions

Public Class frmTermin

#Region "Properties"
    Private prv_CalendarItem As CalendarItem
    Public Property _CalendarItem() As CalendarItem
        Get
            _CalendarItem = prv_CalendarItem
        End Get
        Set(ByVal value As CalendarItem)
            prv_CalendarItem = value
        End Set
    End Property

#End Region

#Region "Formular"

    Public Sub New(ByVal ci As CalendarItem)
        InitializeComponent()

        ' Set Formcolors
        lblHeaderColor.BackColor = Base.ColorTable.Background.Form_Light
        lblHeaderText.BackColor = Base.ColorTable.Background.Form_Light
        picHeaderImg.BackColor = Base.ColorTable.Background.Form_Light

        ' Add any initialization after the InitializeComponent() call.
        prv_CalendarItem = ci

        dtpStartTime.Value = ci.StartDate
        dtpEndTime.Value = ci.EndDate

        txtSubject.Text = ci.Text
        txtBody.Text = ci.Body
        txtEditor.Text = ci.LastEditor
        txtDateUpdate.Text = ci.DateUpdate.ToString

        cmdCol.BackColor = ci.BackgroundColor
        cmdCol.ForeColor = ci.ForeColor
    End Sub

    Private Sub frmTermin_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                DialogResult = DialogResult.Cancel
                Me.Close()

            ' Enter acts like Tab on every control except the body box, where the key is left to
            ' the text box; suppressing it stops the focused control from also handling the key.
            Case Keys.Enter
                If Me.ActiveControl.Name <> txtBody.Name Then
                    Me.SelectNextControl(Me.ActiveControl, True, True, True, False)
                    e.SuppressKeyPress = True
                End If
        End Select
    End Sub

    Private Sub frmTermin_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Stamps the editor and update time from the current user and clock on every save, even if
    ''' nothing was edited.
    ''' </summary>
    Private Sub cmdSpeichern_Click(sender As Object, e As EventArgs) Handles cmdSpeichern.Click
        With prv_CalendarItem
            .StartDate = dtpStartTime.Value
            .EndDate = dtpEndTime.Value
            .Text = txtSubject.Text
            .Body = txtBody.Text
            .LastEditorID = CurrentUser.UserID
            .LastEditor = CurrentUser.Firstname & " " & CurrentUser.Lastname
            .DateUpdate = Now

            .BackgroundColor = cmdCol.BackColor
            .ForeColor = cmdCol.ForeColor
        End With

        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub txtBody_TextChanged(sender As Object, e As EventArgs) Handles txtBody.TextChanged
        sslblMaxTextLength.Text = "Benutzte Zeichen: " & txtBody.Text.Length & " von " & txtBody.MaxLength
    End Sub

    Private Sub dtpStartTime_ValueChanged(sender As Object, e As EventArgs) Handles dtpStartTime.ValueChanged
        ' For example, with the end at 13:00, moving the start to 14:00 sets the end to 15:00. The
        ' end handler then fires but finds the start earlier, so the two handlers don't trigger
        ' each other again.
        If dtpStartTime.Value > dtpEndTime.Value Then
            dtpEndTime.Value = dtpStartTime.Value.AddHours(1)
        End If
    End Sub

    Private Sub dtpEndTime_ValueChanged(sender As Object, e As EventArgs) Handles dtpEndTime.ValueChanged
        If dtpStartTime.Value > dtpEndTime.Value Then
            dtpStartTime.Value = dtpEndTime.Value.AddHours(-1)
        End If
    End Sub

    Private Sub cmdCol_Click(sender As Object, e As EventArgs) Handles cmdCol.Click
        With cmdCol

            Dim cd As New ColorDialog
            ' A cancelled color choice leaves the button colors unchanged, and with them the
            ' colors that are saved.
            If DialogResult.OK = cd.ShowDialog(Me) Then
                .BackColor = cd.Color
                .ForeColor.Invert_BW(.BackColor)
            End If

            cd.Dispose()

        End With
    End Sub

#End Region

End Class
