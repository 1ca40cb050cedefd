Imports Base
Imports Base.Extensions
Imports Base.ShowMessage
Imports Chronos.Absences
Imports Chronos.Query.Abwesenheit

''' <summary>
''' Confirmed absences whose end has passed but that were never booked (Verwaltung › Bestätigte
''' Abwesenheitsanträge nachbuchen): the selected ones are booked into the time sheets through
''' AutoBook and closed as Gebucht.
''' </summary>
Public Class frmAbwesenheitBuchen

    Private Sub frmAbwesenheitBuchen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackColor = ColorTable.Background.Form_Light
        tsHeader.BackColor = ColorTable.Background.Form_Light
        CompanyIDLabel = tslblFirmaID
        dgAbwBuchen.AutoGenerateColumns = False
    End Sub

    Private Sub frmAbwesenheitBuchen_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Paints the form before the blocking data load.
        Refresh()
        ReloadForm()
    End Sub

    Public Sub ReloadForm()
        Using New WaitCursor
            ATFormReloading = True
            Dim dt As DataTable = GetAbwesenheitenList_ChefBuchen(CompanyId)
            ' As in frmAbwesenheitBestaetigen: admins see every row, others the employees whose
            ' absences they may confirm.
            Dim allowed As List(Of Integer) = CurrentUser.Rights.GetUserlistByRight(Rights.Absence.Confirm)
            For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                Dim row As DataRow = dt.Rows(i)
                If Not CurrentUser.IsAdminNow AndAlso Not allowed.Contains(CInt(row(enGetAbwesenheitenList_ChefBuchen.m_ID))) Then
                    dt.Rows.Remove(row)
                Else
                    row(enGetAbwesenheitenList_ChefBuchen.StatusFull_Empty) = CType(CInt(row(enGetAbwesenheitenList_ChefBuchen.st_Status)), AbsenceState).GetEnumDescription()
                End If
            Next
            dt.DefaultView.Sort = "sz_Beginn"
            dgAbwBuchen.DataSource = dt
            dgAbwBuchen.AutoResizeColumns()
            tscmdBuchen.Enabled = dgAbwBuchen.RowCount > 0
            ATFormReloading = False
        End Using
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub tscmdBuchen_Click(sender As Object, e As EventArgs) Handles tscmdBuchen.Click
        Dim rows As List(Of DataRow) = dgAbwBuchen.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) DirectCast(r.DataBoundItem, DataRowView).Row).ToList
        If rows.Count = 0 Then Exit Sub
        If ShowMessage.Question($"{rows.Count} Abwesenheit(en) werden in die Monatszettel gebucht.", "Fortfahren?", MessageButtons.YesNo, MessageDefaultButton.Button1) <> DialogResult.Yes Then Exit Sub

        Using New WaitCursor
            For Each row As DataRow In rows
                ' An open deletion request is booked too, but keeps its state until it is decided.
                Dim close As Boolean = CInt(row(enGetAbwesenheitenList_ChefBuchen.st_Status)) = AbsenceState.ChefBestaetigt
                If Not frmAbwesenheitEdit.BookAbsence(CompanyId, CInt(row(enGetAbwesenheitenList_ChefBuchen.m_ID)), CInt(row(enGetAbwesenheitenList_ChefBuchen.sz_ID)),
                                                      CDate(row(enGetAbwesenheitenList_ChefBuchen.sz_Beginn)), CDate(row(enGetAbwesenheitenList_ChefBuchen.sz_Ende)), close) Then Exit For
            Next
        End Using
        ReloadForm()
    End Sub

End Class
