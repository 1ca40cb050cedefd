' Form for sending a text message through ApoSMS. On load it checks the login and either shows the
' business number in the title or cancels loading. Sending checks the login again, passes the
' reformatted phone number and the body to ApoSMS.Send, and shows the returned text. The phone box
' is reformatted as the user types.
Imports Base
Imports Base.Extensions
Imports Chronos.Extensions

Public Class frmApoSMS

    '###############################################################################
    '###############################################################################
    Private Sub txtPhonenumber_TextChanged(sender As Object, e As EventArgs) Handles txtPhonenumber.TextChanged

        ' The caret is saved because assigning Text moves it; if the formatted text is shorter,
        ' the caret is clamped to the end.
        Dim intCaretPosition As Integer = txtPhonenumber.SelectionStart

        txtPhonenumber.Text = txtPhonenumber.Text.ToPhoneNumber
        If intCaretPosition > txtPhonenumber.TextLength Then
            txtPhonenumber.SelectionStart = txtPhonenumber.TextLength
        Else
            txtPhonenumber.SelectionStart = intCaretPosition
        End If
    End Sub

    '###############################################################################
    '###############################################################################
    Private Sub frmApoSMS_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblHeaderColor.BackColor = ColorTable.Background.Form_Light
        lblHeadertext.BackColor = ColorTable.Background.Form_Light
        tsApoSMS.BackColor = ColorTable.Background.Form_Light
        BackColor = ColorTable.Background.Form_Dark

        'Die Login-Prüfung
        If ApoSMS.CheckLogin Then
            Me.Text = "ApoSMS [Betriebs-Nr: " & ApoSMS._FirmaID & "]"
        Else
            Me.CancelFormLoad
        End If
    End Sub

    '###############################################################################
    '###############################################################################
    Private Sub tscmdSend_Click(sender As Object, e As EventArgs) Handles tscmdSend.Click

        ' The button is disabled while the login check and send run, so a second click cannot send
        ' twice.
        tscmdSend.Enabled = False

        'Der Login
        If ApoSMS.CheckLogin Then
            Call ShowMessage.ShowMessage.Information(ApoSMS.Send(Me.txtPhonenumber.Text.ToPhoneNumber, Me.txtBody.Text))
        End If

        tscmdSend.Enabled = True
    End Sub

    '###############################################################################
    '###############################################################################
    Private Sub tscmdCancel_Click(sender As Object, e As EventArgs) Handles tscmdCancel.Click
        Me.Close()

    End Sub

    Private Sub txtBody_TextChanged(sender As Object, e As EventArgs) Handles txtBody.TextChanged
        ' The count is only displayed; this handler does not cut the text at 150.
        lblSMSBody.Text = "SMS Text (" & txtBody.Text.Length & " von 150 Zeichen)"
    End Sub
End Class
