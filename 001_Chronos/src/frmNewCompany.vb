' Dialog for entering a new company: it colours the header on load, tidies the textboxes as focus
' leaves them, and reports OK or Cancel through DialogResult.
Imports System.ComponentModel
Imports Base
Imports Base.Extensions

Public Class frmNewCompany

    Private Sub frmNewCompany_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The two header labels copy the toolstrip colour so the header shows as one band.
        tsHeader.BackColor = ColorTable.Background.Form_Light
        lblHeaderColor.BackColor = tsHeader.BackColor
        lblHeaderText.BackColor = tsHeader.BackColor
    End Sub

#Region "Commands"

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes a modally shown form; this handler reads and checks no field
    ''' values.
    ''' </summary>
    Private Sub cmdSpeichern_Click(sender As Object, e As EventArgs) Handles cmdSpeichern.Click
        Me.DialogResult = DialogResult.OK
    End Sub

#End Region

#Region "Textboxes"

    Private Sub txtFG_TextChanged(sender As Object, e As EventArgs) Handles txtFG.TextChanged

    End Sub
    Private Sub txtFG_Validating(sender As Object, e As CancelEventArgs) Handles txtFG.Validating
        ' Trimming in Validating rather than TextChanged leaves the text alone while typing.
        txtFG.Text = txtFG.Text.Trim
    End Sub

    Private Sub txtFID_TextChanged(sender As Object, e As EventArgs) Handles txtFID.TextChanged
    End Sub
    Private Sub txtFID_Validating(sender As Object, e As CancelEventArgs) Handles txtFID.Validating
        ' Rewrites the ID through the ToStringOfInt and Cut(6) extensions when focus leaves.
        txtFID.Text = txtFID.Text.ToStringOfInt.Cut(6)
    End Sub

    Private Sub txtNameIntern_TextChanged(sender As Object, e As EventArgs) Handles txtNameIntern.TextChanged

    End Sub
    Private Sub txtNameIntern_Validating(sender As Object, e As CancelEventArgs) Handles txtNameIntern.Validating
        txtNameIntern.Text = txtNameIntern.Text.Trim
    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
    End Sub
    Private Sub txtName_Validating(sender As Object, e As CancelEventArgs) Handles txtName.Validating
        txtName.Text = txtName.Text.Trim
    End Sub
#End Region

End Class
