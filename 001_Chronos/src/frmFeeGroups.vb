Imports Base
Imports Chronos.Query.Nachtdienst.mdlQuery_Nachtdienst

''' <summary>
''' Verwaltung › Gebühr- und Zuschlagsgruppen: die Gruppen des Betriebs, deren Anzahl je Tag und
''' Mitarbeiter im Monatszettel und im Dienstplan erfasst wird.
''' </summary>
Public Class frmFeeGroups

    ''' <summary>
    ''' This table is bound to the grid. Its GetChanges result drives both the closing prompt and
    ''' the save loop. ReloadForm replaces it, so any pending edits are dropped.
    ''' </summary>
    Private prv_dtData As DataTable

    Private Sub frmFeeGroups_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.tsHeader.BackColor = ColorTable.Background.Form_Light
        Me.BackColor = ColorTable.Background.Form_Light
        Me.CompanyIDLabel = Me.tslblFirmaID
        dgFeeGroups.AutoGenerateColumns = False
        ReloadForm()
    End Sub

    ''' <summary>
    ''' EndEdit commits a cell still in edit mode so it counts as a change. Yes saves through the
    ''' toolbar button, Cancel keeps the form open, and No closes without saving.
    ''' </summary>
    Private Sub frmFeeGroups_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        dgFeeGroups.EndEdit()
        If prv_dtData IsNot Nothing AndAlso prv_dtData.GetChanges IsNot Nothing Then
            Select Case ShowMessage.ShowMessage.SaveChanges
                Case DialogResult.Yes : tscmdSave.PerformClick()
                Case DialogResult.Cancel : e.Cancel = True
            End Select
        End If
    End Sub

    Private Sub ReloadForm()
        Using New WaitCursor()
            prv_dtData = GetFeeGroups(CompanyId)
            dgFeeGroups.DataSource = prv_dtData
        End Using
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub tscmdLoeschen_Click(sender As Object, e As EventArgs) Handles tscmdLoeschen.Click
        ' The grid's append row has no DataRow behind it yet, so it is skipped, as is an empty
        ' selection.
        If dgFeeGroups.CurrentRow Is Nothing OrElse dgFeeGroups.CurrentRow.IsNewRow Then Exit Sub
        ' Delete only marks the row as Deleted (a row never saved is dropped from the table). The
        ' database is changed on save.
        DirectCast(dgFeeGroups.CurrentRow.DataBoundItem, DataRowView).Row.Delete()
    End Sub

    Private Sub tscmdSave_Click(sender As Object, e As EventArgs) Handles tscmdSave.Click
        ' Both commits are needed so the value of the last edited cell reaches its DataRow before
        ' GetChanges is read.
        dgFeeGroups.EndEdit()
        BindingContext(prv_dtData).EndCurrentEdit()
        Try
            For Each dr As DataRow In prv_dtData.GetChanges.TryRows
                Select Case dr.RowState
                    Case DataRowState.Added, DataRowState.Modified
                        ' Die leere Zeile zum Anfügen ist keine Gruppe.
                        If dr.RowState = DataRowState.Added AndAlso (dr(enGetFeeGroups.Kurz).ToString & dr(enGetFeeGroups.Name).ToString).Trim.Length = 0 Then Continue For
                        ' Added and modified rows go through the same SetFeeGroup call, with the
                        ' row's ID and the trimmed short and long names.
                        SetFeeGroup(CInt(dr(enGetFeeGroups.ID)), CompanyId, dr(enGetFeeGroups.Kurz).ToString.Trim, dr(enGetFeeGroups.Name).ToString.Trim)
                    Case DataRowState.Deleted
                        ' A deleted row's current values cannot be read, so the ID comes from the
                        ' Original version.
                        DelFeeGroup(CInt(dr(enGetFeeGroups.ID, DataRowVersion.Original)))
                End Select
            Next
        Catch ex As Exception
            ShowMessage.ShowMessage.Exception(ex, "Fehler beim Speichern der Gebühr- und Zuschlagsgruppen.")
        End Try
        ' Reloading replaces the table, so row states start over and the grid shows what the
        ' database now holds.
        ReloadForm()
    End Sub

End Class
