''' <summary>
''' Asks for a password and closes with OK only if it matches the stored one. The user ID defaults
''' to CurrentUser's ID when the form is created, and _UID can replace it before the dialog is
''' shown. Saving compares the entered text with Query.Mitarbeiter.GetPasswort for that ID. On a
''' mismatch, the dialog shows a message, clears the field and stays open. Enter moves focus forward
''' and Escape closes.
''' </summary>
Public Class frmPasswortDialog

#Region "PRIVATE FIELDS"
    Private prv_UID As Integer = CurrentUser.UserID
#End Region

#Region "PUBLIC PROPERTIES"

    Public Property _UID() As Integer
        Get
            Return prv_UID
        End Get
        Set(ByVal value As Integer)
            prv_UID = value
        End Set
    End Property

#End Region

#Region "PRIVATE METHODS"

    Private Sub frmPasswortDialog_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Suppressing the key press stops Enter from also reaching the focused control.
                e.SuppressKeyPress = True
                ' This moves forward through tab-stop controls, including nested ones, without
                ' wrapping past the last control.
                Me.SelectNextControl(Me.ActiveControl, True, True, True, False)
            Case Keys.Escape
                ' DialogResult is not set here, so a dialog shown with ShowDialog reports Cancel.
                Me.Close()
        End Select
    End Sub

    Private Sub frmPasswortDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblHeaderColor.BackColor = Base.ColorTable.Background.Form_Light
        lblHeadertext.BackColor = Base.ColorTable.Background.Form_Light
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSpeichern.Click
        ' This is an exact, case-sensitive string comparison against the stored value.
        If Query.Mitarbeiter.GetPasswort(prv_UID) = txtPWD.Text Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            Base.ShowMessage.Information("Passwort ungültig.", Base.MessageImage.None, "ApoTimer", Nothing)
            ' The field is cleared and refocused so the user can retry without reopening the
            ' dialog.
            Me.txtPWD.Text = ""
            Me.txtPWD.Focus()
        End If
    End Sub

#End Region

End Class
