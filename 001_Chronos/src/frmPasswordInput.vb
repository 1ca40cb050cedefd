''' <summary>
''' Fragt ein Passwort ab (Info › Adminmodus). Das eingegebene Passwort steht nach OK in _PWD; geprüft
''' wird es vom Aufrufer.
''' </summary>
Public Class frmPasswordInput

    Public ReadOnly Property _PWD As String
        Get
            Return txtPWD.Text
        End Get
    End Property

    Private Sub frmPasswordInput_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Base.ColorTable.Background.Form_Light
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
