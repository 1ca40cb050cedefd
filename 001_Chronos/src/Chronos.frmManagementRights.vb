' Edits a company's administrative right groups. A grid of groups drives bound name, description
' and type fields, and three child lists (managers, users, rights) are cut out of cached tables
' for whichever group is current. Shown loads the member list once, then ReloadForm fetches the
' groups and the three link tables, and each change of current cell rebuilds the child lists from
' those caches. Every edit raises an event that runs CheckForChanges, which keeps UnsavedChanges
' and the toolbar in step. Save writes group rows first, then the current group's child lists, and
' reloads everything when anything was written.
Imports Base
Imports Base.Extensions

Public Class frmManagementRights
    Inherits ATFormEx

    ''' <summary>
    ''' Set only by CheckForChanges and read by FormClosing to decide whether to ask about saving.
    ''' </summary>
    Private UnsavedChanges As Boolean = False

    ''' <summary>
    ''' Declared WithEvents so the ColumnChanged and RowChanged handlers below follow the table;
    ''' ReloadForm assigns a new instance, and assigning a WithEvents field moves the handlers to
    ''' it.
    ''' </summary>
    Private WithEvents dtGroups As DataTable
    ''' <summary>
    ''' Loaded once in Shown and not in ReloadForm; it is the master list that GetMemberListPart
    ''' cuts the manager and user lists from.
    ''' </summary>
    Private dtMemberList As DataTable
    ''' <summary>
    ''' Together with dtUsers and dtRights, this caches all groups' links for the company; they are
    ''' filtered by group id on every cell change, not queried again.
    ''' </summary>
    Private dtManagers As DataTable
    Private dtUsers As DataTable
    Private dtRights As DataTable

    Private Enum enDG
        Name = 0
        IsReadOnly = 1
    End Enum

#Region "*** Form ***"

    Private Sub frmManagementRights_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If UnsavedChanges Then

            ' Yes runs the save handler synchronously and the form then closes; No closes without
            ' saving; Cancel keeps the form open.
            Select Case Base.ShowMessage.ShowMessage.SaveChanges

                Case Windows.Forms.DialogResult.Yes
                    tscmdSave_Click(sender, New EventArgs)

                Case Windows.Forms.DialogResult.No
                    ' Änderungen verwerfen, fortfahren

                Case Windows.Forms.DialogResult.Cancel
                    e.Cancel = True

            End Select

        End If

    End Sub

    Private Sub frmManagementRights_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        tsHeader.BackColor = ColorTable.Background.Form_Light

        Me.CompanyIDLabel = tslblFirmaID

        ' Only the designer's columns show when dtGroups is bound.
        dgGroups.AutoGenerateColumns = False

        ' cbRightGroupTypes befüllen
        FillCB.mdlMySQL.RightGroupTypes(cbRightGroupTypes, False)

    End Sub

    Private Sub frmManagementRights_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' Paints the form before the slower loads below.
        Me.Refresh()

        ' Memeberliste laden
        dtMemberList = Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetMemberListDialog(CompanyId)

        ' TreeView
        rlRights.LoadTreeViewLayout()

        ' Must run before LockControls so the grid already has a current row when the locks are
        ' computed.
        ReloadForm()

        LockControls()

    End Sub

    Private Sub ReloadForm()

        Using New WaitCursor

            ' While this is true, dgGroups_CurrentCellChanged skips its work, so rebinding the
            ' grid does not rebuild the child lists for each intermediate cell.
            ATFormReloading = True

            tscmdRejectChanges.Enabled = False
            tscmdRefresh.Enabled = False

            Using New RememberDGRow(dgGroups)

                ' Gruppen abrufen
                dtGroups = Query.Rechte.mdlQuery_Rechte.GetAdmGroups(CompanyId)

                ' With no groups the three lists are disabled; LockControls then refines this for
                ' the current row.
                If dtGroups.HasRows Then

                    mlManager.Enabled = True
                    mlUser.Enabled = True
                    rlRights.Enabled = True

                Else

                    mlManager.Enabled = False
                    mlUser.Enabled = False
                    rlRights.Enabled = False

                End If

                ' Mitarbeiter der Gruppen
                dtManagers = Query.Rechte.mdlQuery_Rechte.GetManagersOfGroups(CompanyId)
                dtUsers = Query.Rechte.mdlQuery_Rechte.GetUsersOfGroups(CompanyId)
                dtRights = Query.Rechte.mdlQuery_Rechte.GetRightsOfGroups(CompanyId)

                ' Datasource binden
                dgGroups.DataSource = dtGroups

                ' Runs after the new table is assigned, because the old bindings still point at
                ' the previous table instance.
                BindDataTable()

                ' Loaded rows start as unchanged, so CheckForChanges reports nothing pending right
                ' after a reload.
                dtGroups.AcceptChanges()

            End Using

            tscmdRejectChanges.Enabled = True
            tscmdRefresh.Enabled = True

            ' The tooltip records when the data was last fetched.
            tscmdRefresh.ToolTipText = "Zuletzt aktualisiert: " & Now.ToString

            ATFormReloading = False

            ' Called by hand once the flag is cleared, so the child lists are built exactly once
            ' for the row that is current after the reload.
            dgGroups_CurrentCellChanged(Nothing, New EventArgs)

        End Using

    End Sub

    ''' <summary>
    ''' Matches column 1 of each filter row against column 0 of the member rows and imports the
    ''' first match. For example, filter values 7 and 12 yield the member rows with ids 7 and 12 in
    ''' filter order. An id with no member row is skipped, and a duplicated filter value yields a
    ''' duplicated row. Clone copies only the schema.
    ''' </summary>
    Private Function GetMemberListPart(dtMemberList As DataTable, dtFilter As DataTable) As DataTable

        Dim dtGet As DataTable = dtMemberList.Clone

        For Each rowFilter As DataRow In dtFilter.Rows

            For Each rowML As DataRow In dtMemberList.Rows

                If CInt(rowFilter(1)) = CInt(rowML(0)) Then

                    dtGet.ImportRow(rowML)

                    Exit For

                End If

            Next

        Next

        ' keine Änderungen
        dtGet.AcceptChanges()

        ' The copies were accepted just above, so the list controls start with no pending changes.
        Return dtGet

    End Function

    Private Sub BindDataTable()

        ' Existing bindings are cleared first, because adding a second binding to the same
        ' property of a control throws.
        If dtGroups IsNot Nothing Then
            ' Binding erst löschen
            txtName.DataBindings.Clear()
            txtName.Text = ""

            txtBeschreibung.DataBindings.Clear()
            txtBeschreibung.Text = ""

            cbRightGroupTypes.DataBindings.Clear()

            ' OnPropertyChanged pushes each keystroke into the row, which raises ColumnChanged and
            ' so CheckForChanges.
            txtName.DataBindings.Add("Text", dtGroups, Query.Rechte.mdlQuery_Rechte.enGetAdmGroups.Name.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            txtBeschreibung.DataBindings.Add("Text", dtGroups, Query.Rechte.mdlQuery_Rechte.enGetAdmGroups.Beschreibung.ToString, True, DataSourceUpdateMode.OnPropertyChanged)
            cbRightGroupTypes.DataBindings.Add("SelectedValue", dtGroups, Query.Rechte.mdlQuery_Rechte.enGetAdmGroups.GroupType.ToString, True, DataSourceUpdateMode.OnPropertyChanged)

        End If

    End Sub

#End Region

#Region "*** Toolstrip ***"

    Private Sub tscmdNew_Click(sender As Object, e As EventArgs) Handles tscmdNew.Click

        ' The new row is appended and made current, which fires CurrentCellChanged; LockControls
        ' then shows the save-first message because the row is Added.
        dtGroups.Rows.Add(dtGroups.NewRow)
        dgGroups.CurrentCell = dgGroups(0, dgGroups.Rows.Count - 1)

    End Sub

    Private Sub tscmdLoeschen_Click(sender As Object, e As EventArgs) Handles tscmdLoeschen.Click

        If dgGroups.CurrentRow IsNot Nothing Then
            ' The bound DataRow is deleted. Save sends a delete for it only if it already existed
            ' in the database.
            Dim row As DataRow = DirectCast(dgGroups.CurrentRow.DataBoundItem, DataRowView).Row
            ' Mono's grid would keep a stale current cell, so no cell is current while the row goes.
            dgGroups.CurrentCell = Nothing
            row.Delete()

            ' Updates the flag and toolbar at once after the deletion.
            CheckForChanges()
        End If

    End Sub

    Private Sub tscmdRejectChanges_Click(sender As Object, e As EventArgs) Handles tscmdRejectChanges.Click

        ' Each list control reverts its own data; only the group table is reverted here directly.
        dtGroups.RejectChanges()
        mlManager.RejectChanges()
        mlUser.RejectChanges()
        rlRights.RejectChanges()

    End Sub

    Private Sub tscmdCancel_Click(sender As Object, e As EventArgs) Handles tscmdCancel.Click

        Me.Close()

    End Sub

#End Region

#Region "*** dgEvents ***"

    Private Sub dgGroups_CurrentCellChanged(sender As Object, e As EventArgs) Handles dgGroups.CurrentCellChanged

        ' Skipped during ReloadForm, which makes its own call once loading ends.
        If ATFormReloading = False AndAlso dgGroups.CurrentCell IsNot Nothing Then

            ' RejectChange der unterliegenden Tabellen
            If dtGroups IsNot Nothing AndAlso dtGroups.Rows.Count > 0 Then
                ' Switching rows discards pending edits to any group, while added and deleted rows
                ' are kept. For example, renaming group A and then clicking group B reverts A's
                ' name, so Save will not send it.
                For Each dtRow As DataRow In dtGroups.Rows
                    If dtRow.RowState = DataRowState.Modified Then dtRow.RejectChanges()
                Next
            End If


            ' Holds the step in progress so the error message can name the filter that failed.
            Dim sError As String = ""

            Try
                ' CurrentRow-Wert
                Dim r As DataRow = CType(dgGroups.CurrentRow.DataBoundItem, DataRowView).Row

                If r IsNot Nothing Then

                    sError = "ManagerList-Filter konnte nicht gesetzt werden."
                    ' MM-Liste
                    Dim intGroupsID As Integer = CInt(r(0))
                    ' Builds a filter such as "UsrAdm_GroupsID = 5" from the enum member's name
                    ' and the id.
                    Dim dtFilter As DataTable = DataTable_SelectRows(dtManagers, Query.Rechte.mdlQuery_Rechte.enGetManagersOfGroups.UsrAdm_GroupsID.ToString & " = " & intGroupsID)
                    mlManager.DataSource = GetMemberListPart(dtMemberList, dtFilter)

                    sError = "UserList-Filter konnte nicht gesetzt werden."
                    ' MM-Liste
                    dtFilter = DataTable_SelectRows(dtUsers, Query.Rechte.mdlQuery_Rechte.enGetUsersOfGroups.UsrAdm_GroupsID.ToString & " = " & intGroupsID)
                    mlUser.DataSource = GetMemberListPart(dtMemberList, dtFilter)

                    sError = "RightsList-Filter konnte nicht gesetzt werden."
                    ' RR-Liste
                    Dim dtTempRights As DataTable = DataTable_SelectRows(dtRights, Query.Rechte.mdlQuery_Rechte.enGetRightsOfGroups.UsrAdm_GroupsID.ToString & " = " & intGroupsID)
                    ' The cut-out rights start unchanged, so only edits made in the list count as
                    ' changes.
                    dtTempRights.AcceptChanges()
                    rlRights.DataSource = dtTempRights

                End If
            Catch ex As Exception
                MessageBox.Show(sError & " (dgGroups_CurrentCellChanged)" & Environment.NewLine & Environment.NewLine & ex.Message, "ApoTimer", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If

        ' Runs even when the work above was skipped, so the locks always match the current row.
        LockControls()

    End Sub

    ''' <summary>
    ''' Decides what is editable. A row whose column 4 is zero can be edited, and any other value
    ''' makes it a read-only template. An Added row can be renamed but its lists stay disabled until
    ''' a save and reload.
    ''' </summary>
    Private Sub LockControls()

        If dgGroups.CurrentCell IsNot Nothing Then
            ' CurrentRow-Wert
            Dim r As DataRow = CType(dgGroups.CurrentRow.DataBoundItem, DataRowView).Row

            If r IsNot Nothing AndAlso CInt(r(4)) = 0 Then

                ' editierbar: Meldung verbergen/anzeigen
                If r.RowState = DataRowState.Added Then

                    lblBeschreibung.Text = "Gruppe speichern, um Personen hinzufügen zu können."
                    lblBeschreibung.Visible = True

                    ' bereits bestehende Einträge funktionieren, 
                    ' neue Einträge erst nach speichern
                    mlManager.Enabled = False
                    mlUser.Enabled = False
                    rlRights.Enabled = False

                Else

                    lblBeschreibung.Visible = False

                    mlManager.Enabled = True
                    mlUser.Enabled = True
                    rlRights.Enabled = True

                End If

                tscmdLoeschen.Enabled = True

                txtName.ReadOnly = False
                txtBeschreibung.ReadOnly = False

            Else

                lblBeschreibung.Text = "Diese Vorlage ist schreibgeschützt."
                lblBeschreibung.Visible = True

                mlManager.Enabled = False
                mlUser.Enabled = False
                rlRights.Enabled = False

                tscmdLoeschen.Enabled = False

                txtName.ReadOnly = True
                txtBeschreibung.ReadOnly = True

            End If

        Else

            lblBeschreibung.Text = "Keine Gruppe vorhanden/ausgewählt."
            lblBeschreibung.Visible = True

            ' Enabled is changed only when it is currently on.
            If mlManager.Enabled Then mlManager.Enabled = False
            If mlUser.Enabled Then mlUser.Enabled = False
            If rlRights.Enabled Then rlRights.Enabled = False

            tscmdLoeschen.Enabled = False

            txtName.ReadOnly = True
            txtBeschreibung.ReadOnly = True

        End If

    End Sub

    Private Sub CheckForChanges()

        ' Or evaluates all four sources, so every list's state is read on each call.
        UnsavedChanges = dtGroups.HasChanges Or mlManager.UnsavedChanges Or mlUser.UnsavedChanges Or rlRights.UnsavedChanges

        If UnsavedChanges Then

            tslblNotSaved.Text = "Änderungen NICHT gespeichert."

            tscmdSave.Enabled = True
            ' Refresh is hidden while changes are pending, so a reload cannot be started from the
            ' toolbar over unsaved edits.
            tscmdRejectChanges.Visible = True
            tscmdRefresh.Visible = False

        Else

            tslblNotSaved.Text = "Keine Änderungen vorhanden."

            tscmdSave.Enabled = False
            tscmdRejectChanges.Visible = False
            tscmdRefresh.Visible = True
        End If

    End Sub
#End Region

#Region "*** dguEvents ***"

    Private Sub tscmdSave_Click(sender As Object, e As EventArgs) Handles tscmdSave.Click

        Using New WaitCursor

            ' These three buttons are re-enabled near the end, after any reload.
            tscmdLoeschen.Enabled = False
            tscmdSave.Enabled = False
            tscmdRejectChanges.Enabled = False

            Dim RecordSaved As Boolean = False

            Dim TempTable As DataTable

            ' Group: add/remove/update
            TempTable = dtGroups.GetChanges

            If TempTable IsNot Nothing AndAlso TempTable.Rows.Count > 0 Then

                For Each ttRow As DataRow In TempTable.Rows

                    Select Case ttRow.RowState

                        Case DataRowState.Deleted

                            ' A deleted row's values can be read only through its Original
                            ' version; reading the current version throws.
                            Query.Rechte.mdlQuery_Rechte.DelAdmGroup(CType(ttRow(0, DataRowVersion.Original), Integer))

                        Case DataRowState.Added, DataRowState.Modified

                            ' speichert Name und Beschreibung
                            If ttRow(4).ToString.ToInt32 = 0 Then

                                Query.Rechte.mdlQuery_Rechte.SetAdmGroup(CompanyId, ttRow)

                            End If

                    End Select

                Next

                ' Set even if every row was skipped, so a reload still follows.
                RecordSaved = True

            End If

            ' Child lists hold only the current group's data, so their changes are written for
            ' this group's id alone.
            If dgGroups.CurrentRow IsNot Nothing Then

                ' ParentTable
                Dim intGroupsID As Integer = 0

                Dim r As DataRow = CType(dgGroups.CurrentRow.DataBoundItem, DataRowView).Row

                If r IsNot Nothing Then intGroupsID = CInt(r(0))

                ' relativ gefahrlos, falls keine Eltern-Tabelle vorhanden
                If intGroupsID > 0 Then

                    ' Liste Managers
                    TempTable = mlManager.DataSource.GetChanges

                    If TempTable IsNot Nothing AndAlso TempTable.Rows.Count > 0 Then

                        For Each ttRow As DataRow In TempTable.Rows

                            Select Case ttRow.RowState

                                Case DataRowState.Deleted

                                    ' Member rows carry the person id in column 0, read from the
                                    ' Original version for deleted rows.
                                    Query.Rechte.mdlQuery_Rechte.DelManagersOfGroups(intGroupsID, CType(ttRow(0, DataRowVersion.Original), Integer))

                                Case DataRowState.Added, DataRowState.Modified

                                    Query.Rechte.mdlQuery_Rechte.SetManagersOfGroups(intGroupsID, CType(ttRow(0), Integer))

                            End Select
                        Next

                        ' Clearing the list's pending state here keeps CheckForChanges from seeing
                        ' these rows again.
                        mlManager.AcceptChanges()
                        RecordSaved = True

                    End If

                    ' Liste Users
                    TempTable = mlUser.DataSource.GetChanges

                    If TempTable IsNot Nothing AndAlso TempTable.Rows.Count > 0 Then

                        For Each ttRow As DataRow In TempTable.Rows

                            Select Case ttRow.RowState

                                Case DataRowState.Deleted

                                    Query.Rechte.mdlQuery_Rechte.DelUsersOfGroups(intGroupsID, CType(ttRow(0, DataRowVersion.Original), Integer))

                                Case DataRowState.Added, DataRowState.Modified

                                    Query.Rechte.mdlQuery_Rechte.SetUsersOfGroups(intGroupsID, CType(ttRow(0), Integer))

                            End Select
                        Next

                        mlUser.AcceptChanges()
                        RecordSaved = True

                    End If

                    ' RR
                    TempTable = rlRights.DataSource.GetChanges

                    If TempTable IsNot Nothing AndAlso TempTable.Rows.Count > 0 Then

                        For Each ttRow As DataRow In TempTable.Rows

                            Select Case ttRow.RowState

                                Case DataRowState.Deleted

                                    ' Rights rows carry the right id in column 1, unlike the
                                    ' member lists, which use column 0.
                                    Query.Rechte.mdlQuery_Rechte.DelRightsOfGroups(intGroupsID, CType(ttRow(1, DataRowVersion.Original), Integer))

                                Case DataRowState.Added, DataRowState.Modified

                                    Query.Rechte.mdlQuery_Rechte.SetRightsOfGroups(intGroupsID, CType(ttRow(1), Integer))

                            End Select
                        Next

                        rlRights.AcceptChanges()
                        RecordSaved = True

                    End If

                End If

            Else
                ' keine Gruppe geladen
                rlRights.DataSource = NewDT.Rechte.mdlNewDT_Rechte.GetRightsOfGroups
            End If

            ' Refresh durchführen (Mlist wird refresht)
            If RecordSaved Then ReloadForm()

            tscmdLoeschen.Enabled = True
            tscmdSave.Enabled = True
            tscmdRejectChanges.Enabled = True

            ' CheckForChanges runs last, so after a successful save it disables Save again despite
            ' the line above.
            LockControls()
            CheckForChanges()

        End Using

    End Sub

    Private Sub dtGroups_ColumnChanged(sender As Object, e As DataColumnChangeEventArgs) Handles dtGroups.ColumnChanged

        ' Ends the row's edit so the row state turns Modified and HasChanges can see the change at
        ' once.
        e.Row.EndEdit()

        CheckForChanges()

    End Sub

    Private Sub dtGroups_RowChanged(sender As Object, e As DataRowChangeEventArgs) Handles dtGroups.RowChanged
        CheckForChanges()
    End Sub

    ''' <summary>
    ''' The parameter shadows the form field and is ignored; CheckForChanges recomputes the flag
    ''' from all four sources.
    ''' </summary>
    Private Sub mlManager_DataChanged(UnsavedChanges As Boolean) Handles mlManager.DataChanged
        CheckForChanges()
    End Sub

    Private Sub mlUser_DataChanged(UnsavedChanges As Boolean) Handles mlUser.DataChanged
        CheckForChanges()
    End Sub

    Private Sub rlRights_DataChanged(UnsavedChanges As Boolean) Handles rlRights.DataChanged
        CheckForChanges()
    End Sub

#End Region

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click

        ' Offered only while nothing is pending, since CheckForChanges hides this button
        ' otherwise.
        ReloadForm()

    End Sub

    Private Sub cbRightGroupTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbRightGroupTypes.SelectedIndexChanged

    End Sub
End Class
