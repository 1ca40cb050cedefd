Imports Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter

''' <summary>
''' Verwaltung › Gruppenbuchungen: eine Buchung (Datum, Konto, Wert, Kommentar), die als eine Gruppe
''' (AbwKontoGroupItem) auf das Konto jedes gewählten Mitarbeiters geschrieben und gemeinsam geändert
''' oder gelöscht wird.
''' </summary>
Public Class frmGruppenbuchungen

    ''' <summary>
    ''' The company's groups shown in dgGroups. The list is replaced on each reload.
    ''' </summary>
    Private prv_Groups As SortableBindingList(Of AbwKontoGroupItem)
    ''' <summary>
    ''' The member table carries a Checked column. ShowItem fills it from the shown group, and save
    ''' reads the ticked IDs back from it.
    ''' </summary>
    Private prv_dtMembers As DataTable
    ''' <summary>
    ''' The group being edited. ShowItem sets it, and save and delete act on it.
    ''' </summary>
    Private prv_Current As AbwKontoGroupItem

    Private Sub frmGruppenbuchungen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Base.ColorTable.Background.Form_Light
        tsHead.BackColor = Base.ColorTable.Background.Form_Light
        Me.CompanyIDLabel = tslblFirmaID
        dgGroups.AutoGenerateColumns = False
        dgMitarbeiter.AutoGenerateColumns = False

        FillCB.mdlMySQL.ISTGrund(cbGrund, CompanyId, False, False, False)
        prv_dtMembers = GetMemberListDialog(CompanyId)
        ' Sorting the DefaultView changes only the display order. ShowItem and save walk Rows
        ' directly.
        prv_dtMembers.DefaultView.Sort = "Nachname, Vorname"
        dgMitarbeiter.DataSource = prv_dtMembers.DefaultView

        ReloadForm(0)
    End Sub

    ''' <summary>
    ''' Reloads the company's groups and shows the one with idHead, else the first, else a new one.
    ''' </summary>
    Private Sub ReloadForm(idHead As Integer)
        Using New Base.WaitCursor()
            ' The flag makes dgGroups_SelectionChanged return early while the data source and
            ' current cell change, so ShowItem runs once below instead of on every selection
            ' event.
            ATFormReloading = True
            prv_Groups = AbwKontoGroupItem.GetItemsByCompany(CompanyId)
            dgGroups.DataSource = prv_Groups
            Dim item As AbwKontoGroupItem = prv_Groups.FirstOrDefault(Function(g) g.IdHead = idHead)
            ' The row index equals the list index because the grid is bound to prv_Groups. If no
            ' group has the given IdHead, the grid keeps its own current row.
            If item IsNot Nothing Then dgGroups.CurrentCell = dgGroups.Rows(prv_Groups.IndexOf(item)).Cells(0)
            ATFormReloading = False

            If dgGroups.CurrentRow IsNot Nothing Then
                ShowItem(DirectCast(dgGroups.CurrentRow.DataBoundItem, AbwKontoGroupItem))
            Else
                ' With no groups at all, a blank new group is shown.
                tscmdNew.PerformClick()
            End If
        End Using
    End Sub

    Private Sub ShowItem(item As AbwKontoGroupItem)
        prv_Current = item
        dtpTagesdatum.Value = item.Tagesdatum
        ' The enum is converted to Integer because save reads SelectedValue back with CInt.
        cbGrund.SelectedValue = CInt(item.GrundId)
        nudWert.Value = item.Wert
        txtKommentar.Text = item.ManKommentar
        For Each r As DataRow In prv_dtMembers.Rows
            ' Members in the group's UserList are ticked and all others are cleared. IDs in
            ' UserList with no row in the table have no effect here.
            r(enGetMemberListDialog.Checked) = If(item.UserList.Contains(CInt(r(enGetMemberListDialog.ID))), 1, 0)
        Next
        ' A group not yet saved (IdHead 0) cannot be deleted.
        tscmdDelete.Enabled = item.IdHead > 0
    End Sub

    Private Sub dgGroups_SelectionChanged(sender As Object, e As EventArgs) Handles dgGroups.SelectionChanged
        If ATFormReloading OrElse dgGroups.CurrentRow Is Nothing Then Exit Sub
        ShowItem(DirectCast(dgGroups.CurrentRow.DataBoundItem, AbwKontoGroupItem))
    End Sub

    Private Sub tscmdNew_Click(sender As Object, e As EventArgs) Handles tscmdNew.Click
        dgGroups.ClearSelection()
        ' A new group starts on today's date with Zeitausgleich and no members. It is not in
        ' prv_Groups until it is saved and reloaded.
        ShowItem(New AbwKontoGroupItem With {.Tagesdatum = Now.Date, .GrundId = GrundID.Zeitausgleich})
    End Sub

    ''' <summary>
    ''' Ticked employees not yet in the group get a new row (id 0); unticked ones leave it.
    ''' </summary>
    Private Sub tscmdSave_Click(sender As Object, e As EventArgs) Handles tscmdSave.Click
        dgMitarbeiter.EndEdit()
        ' Both commits make a checkbox still in edit mode reach the Checked column before the
        ' ticked IDs are read.
        BindingContext(dgMitarbeiter.DataSource).EndCurrentEdit()
        Dim users As List(Of Integer) = prv_dtMembers.Rows.Cast(Of DataRow).
            Where(Function(r) CInt(r(enGetMemberListDialog.Checked)) = 1).Select(Function(r) CInt(r(enGetMemberListDialog.ID))).ToList
        Try
            With prv_Current
                .Tagesdatum = dtpTagesdatum.Value
                .GrundId = CType(CInt(cbGrund.SelectedValue), GrundID)
                .Wert = nudWert.Value
                .ManKommentar = txtKommentar.Text.Trim
                ' These are set differences against the ticked list. For example, UserList {3,5}
                ' with {5,7} ticked removes 3 here and adds 7 below with id 0. ToList fixes each
                ' difference before the loop calls DeleteItem or AddItem.
                For Each u As Integer In .UserList.Except(users).ToList
                    .DeleteItem(u)
                Next
                For Each u As Integer In users.Except(.UserList).ToList
                    .AddItem(u, 0)
                Next
                ' Save writes the header values and the member changes made above.
                .Save()
            End With
        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Exception(ex, "Fehler beim Speichern der Gruppenbuchung.")
        End Try
        ' The group is reselected by its IdHead after the reload, even if an error was shown.
        ReloadForm(prv_Current.IdHead)
    End Sub

    Private Sub tscmdDelete_Click(sender As Object, e As EventArgs) Handles tscmdDelete.Click
        ' A group that was never saved has nothing to delete.
        If prv_Current Is Nothing OrElse prv_Current.IdHead = 0 Then Exit Sub
        If Base.ShowMessage.ShowMessage.ConfirmDelete() Then
            prv_Current.Delete()
            ReloadForm(0)
        End If
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm(If(prv_Current Is Nothing, 0, prv_Current.IdHead))
    End Sub

End Class
