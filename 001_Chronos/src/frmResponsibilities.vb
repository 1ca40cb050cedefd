' A form for editing a company's responsibilities in a grid bound to a DataTable, where each row
' also holds a semicolon-joined list of user IDs shown and edited in mlMitarbeiter. ReloadForm
' fetches the rows, merges in the user lists and accepts the result as the unchanged baseline.
' Save walks the added, modified and deleted rows, stores each one, and reloads only when all of
' them succeeded. The table prv_dtData and the ATFormReloading flag are shared by the handlers,
' and the flag keeps the save button disabled while data is being replaced.
Imports Base.Extensions
Imports Base.ShowMessage
Imports Chronos.Query.Mitarbeiter

Imports MySql.Data.MySqlClient
Public Class frmResponsibilities

#Region "Form open and close"
    ''' <summary>
    ''' On close with pending edits, Yes runs the save handler, No closes and drops the edits, and
    ''' Cancel keeps the form open.
    ''' </summary>
    Private Sub frmResponsibilities_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If prv_dtData.HasChanges Then
            Select Case SaveChanges()
                Case DialogResult.Yes
                    tscmdSave_Click(sender, New System.EventArgs)
                Case DialogResult.No
                Case DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub
    Private Sub frmResponsibilities_Load(sender As Object, e As EventArgs) Handles Me.Load
        tsHeader.BackColor = Base.ColorTable.Background.Form_Light
        Me.BackColor = Base.ColorTable.Background.Form_Light
        ssFooter.BackColor = Base.ColorTable.Background.Form_Light

        CompanyIDLabel = Me.tslblFirmaID
    End Sub
    ''' <summary>
    ''' Loading waits for Shown so the form is painted first. AutoGenerateColumns is turned off
    ''' before binding, so only the designed columns appear.
    ''' </summary>
    Private Sub frmResponsibilities_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Refresh()

        dgResponsibilities.AutoGenerateColumns = False
        ReloadForm()

    End Sub

#End Region

    Private Enum enDG
        ID = 0
        Name = 1
    End Enum

    ''' <summary>
    ''' Escape closes the form unless a cell is being edited, in which case it only cancels that
    ''' edit. Returning True marks the key as handled.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean

        If keyData = Keys.Escape Then
            If dgResponsibilities.IsCurrentCellInEditMode = False Then
                Me.Close()
            Else
                dgResponsibilities.CancelEdit()
                dgResponsibilities.EndEdit()
            End If
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Rows with no entry in the dictionary keep their loaded arrUserID value. For example,
    ''' responsibility 7 mapped to [3, 5] gets "3;5".
    ''' </summary>
    Private Sub ReloadForm()
        Using New Base.WaitCursor
            SetFormReloading(True)

            Using New RememberDGRow(dgResponsibilities)
                prv_dtData = GetResponsibilities(CompanyId)
                Dim dicMa As Dictionary(Of Integer, List(Of Integer)) = GetResponsibilityMa(CompanyId)
                For Each dr As DataRow In prv_dtData.Rows
                    Dim resp_id As Integer = DirectCast(dr(enGetResponsibilities.ID), Integer)
                    Dim arr_maid As List(Of Integer) = Nothing
                    If dicMa.TryGetValue(resp_id, arr_maid) Then
                        dr(enGetResponsibilities.arrUserID) = arr_maid.ToDelimitedString(";")
                    End If
                Next

                ' Without this, the merge writes above would count as edits, and the save button
                ' would light up straight after a reload.
                prv_dtData.AcceptChanges()
                dgResponsibilities.DataSource = prv_dtData

                ' The table object is replaced on every reload, so the old Text binding must be
                ' removed before a new one for the same property is added.
                txtName.DataBindings.Clear()
                txtName.DataBindings.Add("Text", prv_dtData, enGetResponsibilities.Name.ToString, False, DataSourceUpdateMode.OnPropertyChanged)

            End Using
            SetFormReloading(False)
        End Using
    End Sub
    Private Sub SetFormReloading(ByVal Reloading As Boolean)
        ATFormReloading = Reloading
        tscmdRefresh.Enabled = Not Reloading
        tscmdLoeschen.Enabled = Not Reloading
        tscmdSave.Enabled = Not Reloading AndAlso prv_dtData.HasChanges

        dgResponsibilities.Enabled = Not Reloading
        Me.Refresh()

    End Sub

#Region "toolstrip"
    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub
    Private Sub tscmdSave_Click(sender As Object, e As EventArgs) Handles tscmdSave.Click

        ' This commits a cell still being edited into its row, so the state filter below sees it.
        If dgResponsibilities.IsCurrentCellInEditMode Then Me.ValidateChildren()
        Using New Base.WaitCursor
            SetFormReloading(True)
            Dim bAllSaved As Boolean = True
            Try
                For Each row As DataRow In prv_dtData.Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent Or DataViewRowState.Deleted)
                    Select Case row.RowState
                        Case DataRowState.Added, DataRowState.Modified
                            ' A positive return is the stored ID. For a new row it is written back
                            ' first, so the user list is stored under the real ID.
                            Dim resp_id As Integer = SetResponsibility(row(enGetResponsibilities.ID), row(enGetResponsibilities.CompanyID), row(enGetResponsibilities.Name).ToString)
                            If resp_id > 0 Then
                                If Not resp_id.Equals(row(enGetResponsibilities.ID)) Then row(enGetResponsibilities.ID) = resp_id
                                UpdResponsibilityMa(resp_id, row(enGetResponsibilities.arrUserID).ToString.ToListOfInt)
                                ' Accepting each row as it succeeds means a later failure in the
                                ' loop does not send it again.
                                row.AcceptChanges()
                            Else
                                bAllSaved = False
                                ShowMessage.Information("Fehler beim Speichern der Zuständigkeit " & row(enGetResponsibilities.Name).ToString & ". Bitte erneut versuchen. ", Base.MessageImage.Information)
                            End If
                        Case DataRowState.Deleted
                            ' A deleted row only exposes its Original version, so the ID must be
                            ' read from there.
                            DelResponsibility(row(enGetResponsibilities.ID, DataRowVersion.Original))
                            row.AcceptChanges()
                    End Select
                Next
                ' Skipping the reload on failure keeps the failed rows pending so they can be
                ' saved again.
                If bAllSaved Then ReloadForm()
            Catch ex As Exception
                ShowMessage.Exception(ex, "Fehler beim Speichern der Zuständigkeiten.")
                ' Rows stored before the error are already accepted; the remaining edits stay pending.
            End Try
            SetFormReloading(False)
        End Using
    End Sub
    Private Sub tscmdLoeschen_Click(sender As Object, e As EventArgs) Handles tscmdLoeschen.Click
        If dgResponsibilities.CurrentRow IsNot Nothing AndAlso dgResponsibilities.CurrentRow.IsNewRow = False Then
            ' The bound DataRow is deleted, which becomes a pending change.
            Dim row As DataRow = DirectCast(dgResponsibilities.CurrentRow.DataBoundItem, DataRowView).Row
            ' Mono's grid would keep a stale current cell, so no cell is current while the row goes.
            dgResponsibilities.CurrentCell = Nothing
            row.Delete()
            tscmdSave.Enabled = True
        End If
    End Sub
    Private Sub tscmdNew_Click(sender As Object, e As EventArgs) Handles tscmdNew.Click
        ' This adds an empty row, moves to it and focuses the name box for entry.
        prv_dtData.Rows.Add()

        dgResponsibilities.SelectLastRow
        txtName.Focus
    End Sub

#End Region

#Region "Control event handlers"

    Private Sub dgResponsibilities_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgResponsibilities.CellContentClick
    End Sub

    ''' <summary>
    ''' Typing in a grid cell enables save straight away, but not while a reload is binding data.
    ''' </summary>
    Private Sub dgResponsibilities_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgResponsibilities.CurrentCellDirtyStateChanged
        If ATFormReloading = False Then
            If dgResponsibilities.IsCurrentCellDirty Then
                tscmdSave.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' This shows the selected row's user list in mlMitarbeiter.
    ''' </summary>
    Private Sub dgResponsibilities_CurrentRowChanged(sender As Object, e As DataGridViewX.RowChangedEventArgs) Handles dgResponsibilities.CurrentRowChanged
        If dgResponsibilities.CurrentRow Is Nothing Then Exit Sub
        Dim drv As DataRowView = dgResponsibilities.CurrentRow.DataBoundItem

        mlMitarbeiter.CSVUserIDs = drv(enGetResponsibilities.arrUserID).ToString
        mlMitarbeiter.AutoResizeColumns
    End Sub
    Private Sub mlMitarbeiter_DataChanged(UnsavedChanges As Boolean) Handles mlMitarbeiter.DataChanged
        If dgResponsibilities.CurrentRow Is Nothing Then Exit Sub
        Dim drv As DataRowView = dgResponsibilities.CurrentRow.DataBoundItem
        ' Writing only when the text differs avoids making an unchanged row look modified.
        If drv(enGetResponsibilities.arrUserID).ToString <> mlMitarbeiter.CSVUserIDs Then
            drv(enGetResponsibilities.arrUserID) = mlMitarbeiter.CSVUserIDs
        End If
    End Sub
    ''' <summary>
    ''' Ending the row edit right away makes HasChanges true at once, for example after each
    ''' keystroke in txtName, whose binding updates on every property change.
    ''' </summary>
    Private Sub prv_dtData_ColumnChanged(sender As Object, e As DataColumnChangeEventArgs) Handles prv_dtData.ColumnChanged
        If e.Row IsNot Nothing Then
            e.Row.EndEdit()
        End If

        tscmdSave.Enabled = Not ATFormReloading AndAlso prv_dtData.HasChanges
    End Sub
    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        mlMitarbeiter.Headertext = "Mitarbeiter zuständig für " & txtName.Text
    End Sub
#End Region

#Region "Properties"

    ''' <summary>
    ''' WithEvents keeps the ColumnChanged handler attached. Assigning a new table in ReloadForm
    ''' moves the handler to that table.
    ''' </summary>
    Private WithEvents prv_dtData As DataTable

#End Region

End Class
