' Shows the employees loaded for one firm as a checkable grid, filters them by a right and by
' typed text, and returns the ticked rows. The constructor loads the table and accepts its changes
' so every row starts Unchanged. FilterByRight hides rows by deleting them and brings them back
' with RejectChanges, so it depends on that baseline. The grid is bound only once the form is
' shown, and each change to a cell in the table refreshes the count label through ColumnChanged.
' Callers set FilterByRight and Selected before showing the dialog and read Selected after OK.
Imports Base
Imports Base.Extensions
Imports Chronos.Query.Mitarbeiter

Public Class MemberListDialog
    ''' <summary>
    ''' Grid column positions with their value types, used by the double-click handler to recognise
    ''' the Funktion and Betrieb columns.
    ''' </summary>
    Private Enum enDG
        ID              'Integer
        Checked         'Integer
        Nachname        'String
        Vorname         'String
        Funktion        'String
        Betrieb         'String
    End Enum
    Dim IsReloading As Boolean = True

    Public Sub New(FirmaID As Integer)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        intFirmaID = FirmaID
        Me.Icon = tslblDesc.Image.ToIcon()
        prv_dtTemp = mdlQuery_Mitarbeiter.GetMemberListDialog(intFirmaID)
        ' Marks the loaded rows as original, which FilterByRight's RejectChanges later restores
        ' to.
        prv_dtTemp.AcceptChanges()
    End Sub

    Private Sub MemberListDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = ColorTable.Background.Form_Light
        tsEmpfaenger.BackColor = ColorTable.Background.Form_Light
        ssFooter.BackColor = ColorTable.Background.Form_Light
        ' Only the designer-defined columns are shown, so extra table columns stay hidden.
        dgMitarbeiter.AutoGenerateColumns = False
    End Sub
    Private WithEvents prv_dtTemp As DataTable

    ''' <summary>
    ''' Returns the rows whose Checked value is 1, taken from the table rather than the grid.
    ''' </summary>
    Public Property Selected() As DataTable
        Get
            Return DataTable_SelectRows(prv_dtTemp, "Checked=1")
        End Get
        Set(value As DataTable)
            miUnselectAll_Click(Nothing, New EventArgs())
            ' For each row of the given table that is not deleted, the first temp row with the
            ' same ID in column 0 gets 1 in column 9.
            For Each dr As DataRow In value.Rows
                For Each drTemp As DataRow In prv_dtTemp.Rows
                    If dr.RowState <> DataRowState.Deleted Then
                        If CInt(dr.Item(0)) = CInt(drTemp.Item(0)) Then
                            drTemp.Item(9) = 1
                            Exit For
                        End If
                    End If
                Next
            Next
            ' Accepts the new marks as the baseline, so a later FilterByRight keeps them.
            prv_dtTemp.AcceptChanges()
        End Set
    End Property

    Public intFirmaID As Integer


    Private prv_FilterByRight As Integer
    Public Property FilterByRight() As Integer
        Get
            Return prv_FilterByRight
        End Get
        Set(value As Integer)
            prv_FilterByRight = value
            ' Deleting every row hides all rows, and the branches below restore those that may be
            ' shown.
            For Each dr As DataRow In prv_dtTemp.Rows
                dr.Delete()
            Next
            ' All rows come back when value is 0, the user is admin now or the user is sysadm.
            ' Otherwise a negative value leaves every row hidden.
            If Not (value <> 0 AndAlso Not CurrentUser.IsAdminNow) OrElse CurrentUser.IsSysAdm Then
                prv_dtTemp.RejectChanges()
            ElseIf value > 0 Then
                ' Example: right 5 with user list {3, 7} restores only the rows with ID 3 and 7. A
                ' deleted row's ID can only be read through the Original version.
                For Each zw As Integer In CurrentUser.Rights.GetUserlistByRight(value)
                    For Each dr As DataRow In prv_dtTemp.Rows
                        If dr.RowState = DataRowState.Deleted Then
                            If CType(dr.Item(0, DataRowVersion.Original), Integer) = zw Then dr.RejectChanges()
                        End If
                    Next
                Next
            End If
        End Set
    End Property

    Private Sub tscmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscmdOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub tscmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub prv_dtTemp_ColumnChanged(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) Handles prv_dtTemp.ColumnChanged
        ' Ends the row edit so the Select in Update_RowCount sees the new value.
        e.Row.EndEdit()
        Update_RowCount()
    End Sub

    Private Sub dgMitarbeiter_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMitarbeiter.CellDoubleClick
        If e.RowIndex >= 0 Then     'Kann vorkommen -> Doppelklick in die Überschriftszeile
            Select Case e.ColumnIndex
                Case enDG.Funktion, enDG.Betrieb
                    ' Copies the double-clicked Funktion or Betrieb value into the search box,
                    ' whose TextChanged handler then filters on it. A header double-click has
                    ' RowIndex -1 and is skipped.
                    tstxtSearch.Text = dgMitarbeiter.CurrentCell.Value.ToString()
                Case Else

            End Select
        Else
            Exit Sub
        End If
    End Sub

    Private Sub dgMitarbeiter_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgMitarbeiter.CurrentCellDirtyStateChanged
        If dgMitarbeiter.IsCurrentCellDirty Then
            ' Commits a checkbox click at once, so the table changes and the count updates without
            ' waiting for the cell to lose focus.
            dgMitarbeiter.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub Update_RowCount()
        Dim selRows() As DataRow = prv_dtTemp.Select("checked = 1")
        ' Shows, for example, "3 von 12 ausgewählt." CurrentRows leaves out rows hidden by
        ' FilterByRight, but this count ignores the text filter.
        tslblCount.Text = (selRows.Count & " von " & prv_dtTemp.Select("", "", DataViewRowState.CurrentRows).Length & " ausgewählt.")
    End Sub

    Private Sub miSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSelectAll.Click
        dgMitarbeiter.EndEdit()
        For Each dr As DataGridViewRow In dgMitarbeiter.Rows
            dr.Cells(1).Value = 1
        Next
    End Sub

    Private Sub miUnselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miUnselectAll.Click
        dgMitarbeiter.EndEdit()
        For Each dr As DataGridViewRow In dgMitarbeiter.Rows
            dr.Cells(1).Value = 0
        Next
    End Sub

    Private Sub miInvertSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miInvertSelectAll.Click
        dgMitarbeiter.EndEdit()
        For Each dr As DataGridViewRow In dgMitarbeiter.Rows
            ' Maps 0 to 1 and 1 to 0. DirectCast needs the cell value to be a boxed Integer.
            dr.Cells(1).Value = (DirectCast(dr.Cells(1).Value, Integer) + 1) Mod 2
        Next
    End Sub

    Private Sub MemberListDialog_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        dgMitarbeiter.DataSource = prv_dtTemp
        IsReloading = False
        Update_RowCount()
    End Sub

    Private Sub tstxtSearch_Click(sender As Object, e As EventArgs) Handles tstxtSearch.Click

    End Sub

    Private Sub tstxtSearch_TextChanged(sender As Object, e As EventArgs) Handles tstxtSearch.TextChanged
        Dim sbSearch As New System.Text.StringBuilder()
        For Each c As Char In tstxtSearch.Text
            Select Case c
                ' Wildcards are wrapped in brackets and quotes are doubled, so the text is matched
                ' literally. For example, O'B becomes O''B.
                Case "*"c, "%"c, "["c, "]"c
                    sbSearch.Append("[").Append(c).Append("]")
                Case "'"c
                    sbSearch.Append("''")
                Case Else
                    sbSearch.Append(c)
            End Select
        Next
        ' Prefix match on any of four columns. Rows hidden here still count in Update_RowCount's
        ' total.
        prv_dtTemp.DefaultView.RowFilter = String.Format("Nachname LIKE '{0}%' OR Vorname LIKE '{0}%' OR FunktionName LIKE '{0}%' OR FirmaName LIKE '{0}%'", sbSearch.ToString())
    End Sub

    Private Sub dgMitarbeiter_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMitarbeiter.CellContentClick

    End Sub
End Class
