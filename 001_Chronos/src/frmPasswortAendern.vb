' A password change dialog. Typing in either new-password box trims surrounding spaces from the
' first box. Leaving either box compares both entries and checks the password strength against the
' company's rules, and the outcome is kept in a flag. Saving needs that flag, then confirms the
' old password, hashes the new one with SHA256 and the salt value, and stores it before closing.
' The strength checker is built in Load, so validation relies on Load having run first.
Imports Base.ColorTable
Imports Base.ShowMessage
Imports Chronos.Obsidian
Imports Chronos.Extensions
Imports Chronos.Query

Imports Chronos.Query.Mitarbeiter
Imports Chronos.Query.MitarbeiterDB
Imports Chronos.Common
Imports Chronos.Query.Worktype


Public Class frmPasswortAendern
    Private SecChecker As Obsidian.SecurityStrengthChecker
    Public Property UserId As Integer = CurrentUser.UserID
    ''' <summary>
    ''' True only after the last validation found both entries equal and strong enough; the save
    ''' button stops while it is False.
    ''' </summary>
    Private bPasswordCompare As Boolean = False

    Private Sub frmPasswortAendern_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                ' Enter moves focus to the next control in tab order instead of being typed.
                ' Leaving a password box this way also raises its Validating event.
                SelectNextControl(ActiveControl, True, True, True, False)
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub frmPasswortAendern_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblHeaderColor.BackColor = ColorTable.Background.Form_Light
        lblHeadertext.BackColor = ColorTable.Background.Form_Light

        SecChecker = New Obsidian.SecurityStrengthChecker(CurrentUser.CompanyID)
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub txtNewPWD_TextChanged(sender As Object, e As EventArgs) Handles txtNewPWD.TextChanged, txtNewPWD2.TextChanged
        'Ausblenden von unerwünschten zeichen
        txtNewPWD2.HideBalloonTip()
        ' The text is only rewritten when trimming changes it, so the TextChanged event raised by
        ' the assignment finds nothing to trim and stops, e.g. " abc " becomes "abc" in one extra
        ' round; the caret is then put back at the end.
        If txtNewPWD.Text <> txtNewPWD.Text.Trim Then
            txtNewPWD.Text = txtNewPWD.Text.Trim
            txtNewPWD.SelectionStart = txtNewPWD.Text.Length
        End If


    End Sub

    Private Sub txtNewPWD_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtNewPWD.Validating, txtNewPWD2.Validating

        'Wenn Focus auf dem eingabefeld
        If txtNewPWD.Focused OrElse txtNewPWD2.Focused Then
            ' While the empty confirmation box still has a password box focused, the comparison is
            ' skipped so leaving the first box does not report a mismatch yet.
            If txtNewPWD2.Text.Length = 0 Then
                bPasswordCompare = False
                Return
            End If
        End If


        If txtNewPWD.Text <> txtNewPWD2.Text Then
            txtNewPWD2.ShowBalloonTip("Passwörter stimmen nicht überein.")
            bPasswordCompare = False
        ElseIf SecChecker.CheckPasswordStrength(txtNewPWD.Text) = False Then
            txtNewPWD2.ShowBalloonTip(SecChecker.PasswordWarningText)
            bPasswordCompare = False
        Else
            txtNewPWD2.HideBalloonTip()
            bPasswordCompare = True
        End If

    End Sub

    Private Sub cmdSpeichern_Click(sender As Object, e As EventArgs) Handles cmdSpeichern.Click


        'Falls kein neues Passwort eingegeben wurde
        If txtNewPWD.Text.Length = 0 Then
            Information("Bitte wählen Sie zuerst ein neues Passwort.")
            Exit Sub
        End If

        'Nur weitermachen wenn Passwörter übereinstimmen Passwort OK sind.
        If Not bPasswordCompare Then
            Information("Bitte überprüfen Sie Ihre Eingaben.")
            Exit Sub
        End If

        'Check ob altes Password korrekt ist
        Dim bNewSalt As Boolean = True
        Dim strSalt As String = String.Empty
        Dim strOldPW As String = txtOldPWD.Text

        If String.IsNullOrEmpty(GetSalt(UserId)) Then bNewSalt = False

        Dim bPasswordConfirmed As Boolean
        ' The old password has to be confirmed before anything is written; on failure the box is
        ' cleared and focused for a new try.
        bPasswordConfirmed = LoginHelper.ConfirmPassword(UserId, strOldPW, strSalt)

        If bPasswordConfirmed = True Then
            Dim strHash As String = ComputeHashBase64(txtNewPWD.Text, strSalt, AlgorithmType.SHA256)
            Call SetPasswort(UserId, strHash, strSalt, txtNewPWD.Text)
            Me.Close()
        Else
            Information("Altes Passwort nicht korrekt.")
            txtOldPWD.Text = ""
            txtOldPWD.Focus()

        End If
    End Sub
End Class
