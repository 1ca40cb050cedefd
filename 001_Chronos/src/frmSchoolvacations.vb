' Shows one company's school vacation records in a grid and lets the user refresh, add, edit and
' delete them, and pick the company's vacation job. On Shown, the job combo is filled first, then
' ReloadForm binds the grid to the company's records. New and Edit open the edit dialog and reload
' only when it returns OK. ATFormReloading is set around programmatic combo and grid changes so
' those changes are not written back to the company settings.
Imports Base
Imports Base.ShowMessage
Imports Chronos.Query.Ferien
Imports Chronos.Settings

Public Class frmSchoolvacations

    ''' <summary>
    ''' Grid column positions; ID at 0 is the column that the delete and edit handlers read as
    ''' Cells(0).
    ''' </summary>
    Private Enum enDG
        ID = 0
        FirmaID = 1
        Beginn = 2
        Ende = 3
        Kommentar = 4
        DateChange = 5  ' Last Change
    End Enum


    Private Sub frmSchoolvacations_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frmSchoolvacations_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Farbe für die ganze Form setzen
        BackColor = ColorTable.Background.Form_Light
        tsHeader.BackColor = ColorTable.Background.Form_Light
        tlpHeader.BackColor = ColorTable.Background.Form_Light

        tslblCompany.Text = "Nr. " & CompanyId.ToString
        CompanyIDLabel = tslblCompany

        ' Daten-Spalten im Grid
        dgData.AutoGenerateColumns = False
    End Sub

    Private Sub frmSchoolvacations_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Refresh()

        ' Filling and preselecting the combo raises SelectedIndexChanged, which must not overwrite
        ' the stored VacJob.
        ATFormReloading = True
        FillCB.mdlMySQL.Taetigkeit(cbVacJob, CompanyId, True)
        If cbVacJob.Items.Count > 0 Then
            Dim firsJob = CType(cbVacJob.DataSource, System.ComponentModel.BindingList(Of Job)).First
            ' Renames the first Job object in the bound list itself, so the combo shows it as
            ' "keine".
            firsJob.Name = "keine"
            cbVacJob.SelectedValue = 0
            cbVacJob.SelectedValue = Settings.Companys(CompanyId).VacJob
        End If
        ATFormReloading = False

        ReloadForm()
    End Sub

    Public Sub ReloadForm()
        Using New WaitCursor
            ' Toolbar commands stay off while the data source is replaced, so no click can act on
            ' a half-loaded grid.
            tscmdRefresh.Enabled = False
            tscmdNew.Enabled = False
            tscmdDelete.Enabled = False

            ATFormReloading = True
            Using New RememberDGRow(dgData)
                dgData.DataSource = GetSchoolvacations(CompanyId)
            End Using
            dgData.AutoResizeColumns()
            ATFormReloading = False

            tscmdRefresh.Enabled = True
            tscmdNew.Enabled = True
            tscmdDelete.Enabled = True
        End Using
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub tscmdDelete_Click(sender As Object, e As EventArgs) Handles tscmdDelete.Click
        If dgData.CurrentRow IsNot Nothing Then
            Try
                If ConfirmDelete() Then
                    ' Cells(0) is the hidden ID column. The record is deleted before the bound row,
                    ' so if that throws the row stays.
                    DelSchoolvacation(CInt(dgData.CurrentRow.Cells(0).Value))
                    Dim row As DataRow = DirectCast(dgData.CurrentRow.DataBoundItem, DataRowView).Row
                    ' Mono's grid would keep a stale current cell, so no cell is current while the row goes.
                    dgData.CurrentCell = Nothing
                    row.Delete()
                End If
            Catch ex As Exception
                ' On failure the message is shown and the grid keeps the row.
                Exception(ex, "Datensatz konnte nicht gelöscht werden.")
            End Try
        End If
    End Sub

    Private Sub tscmdEdit_Click(sender As Object, e As EventArgs) Handles tscmdEdit.Click
        If dgData.CurrentRow IsNot Nothing Then
            ' The edit dialog gets the selected record's ID, while New passes 0 to start an empty
            ' record.
            Using dlg As New frmSchoolvacationEdit(CInt(dgData.CurrentRow.Cells(0).Value), CompanyId)
                If dlg.ShowDialog(Me) = DialogResult.OK Then ReloadForm()
            End Using
        End If
    End Sub

    Private Sub tscmdNew_Click(sender As Object, e As EventArgs) Handles tscmdNew.Click
        Using dlg As New frmSchoolvacationEdit(0, CompanyId)
            If dlg.ShowDialog(Me) = DialogResult.OK Then ReloadForm()
        End Using
    End Sub

    Private Sub cbVacJob_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbVacJob.SelectedIndexChanged
        If Not ATFormReloading Then
            ' Reached only for user selections, because programmatic fills run with
            ' ATFormReloading set.
            Companys(CompanyId).VacJob = CInt(cbVacJob.SelectedValue)
        End If
    End Sub

End Class
