''' <summary>
''' Saves a DataGridView's scroll position, current row and cell, and sort column when it is
''' created, and restores them when it is disposed, so it is meant to wrap a reload in a Using
''' block. Dispose first re-applies the sort. It then clamps the saved indices to the grid's new row
''' and column counts, moves to a visible column, scrolls and sets the current cell. An exception in
''' either step is shown as a message and not rethrown.
''' </summary>
Public Class RememberDGRow
    Implements IDisposable
    Private dg As DataGridView
    ''' <summary>
    ''' With 0, no scrolling is restored, because Dispose scrolls only for indices above 0.
    ''' </summary>
    Private intViewIndex As Integer = 0
    Private intRowIndex As Integer = -1
    Private intColumnIndex As Integer = -1
    Private intSortColumnIndex As Integer = -1
    Private SortDirection As SortOrder = SortOrder.None

    Sub New(ByRef myDG As DataGridView)
        Try
            dg = myDG
            With dg
                'currentRow
                If .RowCount > 0 AndAlso .FirstDisplayedCell IsNot Nothing Then
                    'Store row
                    intViewIndex = .FirstDisplayedCell.RowIndex
                End If
                ' Only these selection modes store a row and column. In the other modes both stay
                ' -1, so Dispose restores only the sort.
                Select Case .SelectionMode
                    Case DataGridViewSelectionMode.FullRowSelect
                        If .CurrentRow IsNot Nothing Then
                            'Store row
                            intRowIndex = .CurrentRow.Index
                            ' In full-row mode the column of the first displayed cell is stored,
                            ' not the column of the current cell (that one only while the grid
                            ' has not been drawn yet and has no displayed cell).
                            intColumnIndex = If(.FirstDisplayedCell, .CurrentCell).ColumnIndex
                        End If
                    Case DataGridViewSelectionMode.CellSelect, DataGridViewSelectionMode.RowHeaderSelect
                        If .CurrentCell IsNot Nothing Then
                            'Store current cell
                            intColumnIndex = .CurrentCell.ColumnIndex
                            intRowIndex = .CurrentCell.RowIndex
                        End If
                End Select

                'sortierspalte
                If .SortedColumn IsNot Nothing Then
                    'Store Sort
                    intSortColumnIndex = .SortedColumn.Index
                    ' Only Ascending and Descending are re-applied. None leaves the restored grid
                    ' unsorted.
                    SortDirection = .SortOrder
                End If
              End With
        Catch ex As Exception
            Base.ShowMessage.ShowMessage.Exception(ex, "RememberDGRow.New(" & myDG.Name & ")")
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' The column count is checked because the reloaded grid may have fewer columns than
            ' before.
            If intSortColumnIndex > -1 AndAlso dg.ColumnCount > intSortColumnIndex Then
                Select Case SortDirection
                    Case SortOrder.Ascending
                        dg.Sort(dg.Columns(intSortColumnIndex), System.ComponentModel.ListSortDirection.Ascending)
                    Case SortOrder.Descending
                        dg.Sort(dg.Columns(intSortColumnIndex), System.ComponentModel.ListSortDirection.Descending)
                End Select
            End If

            Dim rCount As Integer = dg.RowCount - 1
            ' Clamping keeps the indices inside the new data. Example: saved row 12 and view 8
            ' with only 5 rows now give rCount 4, so both become 4.
            Dim vI As Integer = Math.Min(intViewIndex, rCount)
            Dim rI As Integer = Math.Min(intRowIndex, rCount)
            Dim cI As Integer = Math.Min(intColumnIndex, dg.ColumnCount - 1)
            If rCount > -1 AndAlso cI > -1 Then
                'Column still visible?
                While Not dg.Columns(cI).Visible
                    cI += 1
                    If cI > dg.ColumnCount - 1 Then Exit Sub
                End While
                If vI > 0 Then
                    dg.FirstDisplayedScrollingRowIndex = vI
                End If
                If rI > -1 Then
                    Select Case dg.SelectionMode
                        Case DataGridViewSelectionMode.FullRowSelect
                            ' Setting the current cell alone does not mark the row in full-row
                            ' mode, so the row is selected explicitly.
                            dg.CurrentCell = dg.Rows(rI).Cells(cI)
                            dg.CurrentRow.Selected = True
                        Case DataGridViewSelectionMode.CellSelect, DataGridViewSelectionMode.RowHeaderSelect
                            'Sichtbare Spalte
                            If cI > -1 AndAlso dg.Columns(cI).Visible Then
                                dg.CurrentCell = dg.Rows(rI).Cells(cI)
                            End If
                    End Select

                End If
            End If
        Catch ex As Exception
            Dim strControl As String = String.Empty
            If dg IsNot Nothing Then
                Dim frm As Form = dg.FindForm
                If frm IsNot Nothing Then strControl = "Frm: " & frm.Name & "; "
                ' The message gives the form, the grid name, its current size and the saved cell,
                ' to help locate failed restores.
                strControl &= String.Format("DG: {0} (Cols:{1} Rows:{2}, savedCell: c{3}/r{4})", dg.Name, dg.ColumnCount, dg.RowCount, intColumnIndex, intRowIndex)
            End If
            Base.ShowMessage.ShowMessage.Exception(ex, "RememberDGRow_Dispose(" & strControl & ")")
        End Try
    End Sub

End Class
