Public Class DataGridViewX
  Inherits System.Windows.Forms.DataGridView


  ''' <summary>
  ''' -1 means nothing is under the mouse. Header cells report -1 as their row or column index, so
  ''' they are never highlighted.
  ''' </summary>
  Private prv_HighlightRowIndex As Integer = -1
  Private prv_HighlightColumnIndex As Integer = -1

  Private prv_HighlightIgnoreCols() As Integer

  Private prv_LastCurrentRowIndex As Integer = -1

  Public Class RowChangedEventArgs
    Inherits EventArgs

    Public OldRowIndex As Integer = -1
    Public NewRowIndex As Integer = -1

  End Class

  Public Event CurrentRowChanged(sender As Object, e As RowChangedEventArgs)
  Public Enum HighlightModes
    FullRow = 0
    Cell = 1
  End Enum

  Public Property HighlightColor As Color = Color.FromArgb(-1644801)
  Public Property HighlightOnMouseOver As Boolean = True

  Public Property HighlightMode As HighlightModes

  Public ReadOnly Property HighlightRowIndex() As Integer
    Get
      Return prv_HighlightRowIndex
    End Get
  End Property
  Public ReadOnly Property HighlightColumnIndex() As Integer
    Get
      Return prv_HighlightColumnIndex
    End Get
  End Property
  Public Property HighlightIgnoreCols() As Integer()
    Get
      Return prv_HighlightIgnoreCols
    End Get
    Set(ByVal value As Integer())
      prv_HighlightIgnoreCols = value
    End Set
  End Property

  ''' <summary>
  ''' The highlight is applied only in OnCellFormatting, so this only repaints the previously and
  ''' newly hovered cell or row. The repaint then formats them again against the new indices.
  ''' </summary>
  Protected Overrides Sub OnCellMouseMove(e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
    MyBase.OnCellMouseMove(e)
    Dim OldHighlightRowIndex As Integer = prv_HighlightRowIndex
    Dim OldHighlightColumnIndex As Integer = prv_HighlightColumnIndex

    ' Store the new indices before invalidating, so the old cell no longer matches when it is
    ' repainted.
    prv_HighlightRowIndex = e.RowIndex
    prv_HighlightColumnIndex = e.ColumnIndex

    Select Case HighlightMode
      Case HighlightModes.Cell
        ' Rows may have been removed since the last move, so the old index is range-checked before
        ' InvalidateCell, which throws for indices out of range.
        If OldHighlightRowIndex > -1 AndAlso OldHighlightColumnIndex > -1 AndAlso OldHighlightRowIndex < Me.RowCount Then
          InvalidateCell(OldHighlightColumnIndex, OldHighlightRowIndex)
        End If
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 Then
          InvalidateCell(e.ColumnIndex, e.RowIndex)
        End If
      Case HighlightModes.FullRow

        If OldHighlightRowIndex > -1 AndAlso OldHighlightRowIndex < Me.RowCount Then
          InvalidateRow(OldHighlightRowIndex)
        End If
        If e.RowIndex > -1 Then
          InvalidateRow(e.RowIndex)
        End If
    End Select

  End Sub

  ''' <summary>
  ''' Clear the highlight on leaving, so no row or cell keeps the colour once the mouse is outside
  ''' the grid.
  ''' </summary>
  Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
    MyBase.OnMouseLeave(e)
    Dim OldHighlightRowIndex As Integer = prv_HighlightRowIndex
    Dim OldHighlightColumnIndex As Integer = prv_HighlightColumnIndex

    prv_HighlightRowIndex = -1
    prv_HighlightColumnIndex = -1

    Select Case HighlightMode
      Case HighlightModes.Cell
        If OldHighlightRowIndex > -1 AndAlso OldHighlightColumnIndex > -1 AndAlso Me.RowCount > OldHighlightRowIndex AndAlso Me.ColumnCount > OldHighlightColumnIndex Then
          InvalidateCell(OldHighlightColumnIndex, OldHighlightRowIndex)
        End If
      Case HighlightModes.FullRow
        If OldHighlightRowIndex > -1 AndAlso Me.RowCount > OldHighlightRowIndex Then
          InvalidateRow(OldHighlightRowIndex)
        End If
    End Select

  End Sub

  Protected Overrides Sub OnCellFormatting(e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
    ' The colour is set only on the per-paint formatting style and is never stored in the cell's
    ' own style.
    MyBase.OnCellFormatting(e)
    If Me.HighlightOnMouseOver Then
      ' Columns listed here keep their normal colour. Nothing means no column is excluded.
      If Me.HighlightIgnoreCols IsNot Nothing Then
        For Each i As Integer In Me.HighlightIgnoreCols
          If i = e.ColumnIndex Then
            Exit Sub
          End If
        Next
      End If
      Select Case HighlightMode
        Case HighlightModes.Cell
          If Me.HighlightRowIndex = e.RowIndex AndAlso Me.HighlightColumnIndex = e.ColumnIndex Then
            e.CellStyle.BackColor = Me.HighlightColor
          End If
        Case HighlightModes.FullRow
          If Me.HighlightRowIndex = e.RowIndex Then
            e.CellStyle.BackColor = Me.HighlightColor
          End If
      End Select
    End If
  End Sub

  Public ReadOnly Property LastCurrentRowIndex As Integer
    Get
      Return prv_LastCurrentRowIndex
    End Get
  End Property

  ''' <summary>
  ''' CurrentCellChanged also fires when only the column changes. The event is raised only when the
  ''' row index differs. For example, row 2 to row 5 gives Old 2 and New 5, and a column move within
  ''' row 5 raises nothing.
  ''' </summary>
  Protected Overrides Sub OnCurrentCellChanged(e As EventArgs)
    MyBase.OnCurrentCellChanged(e)
    Dim newRowIndex As Integer = -1
    ' A missing current row, such as in an emptied grid, is reported as -1.
    If CurrentRow IsNot Nothing Then newRowIndex = CurrentRow.Index
    If Not newRowIndex = prv_LastCurrentRowIndex Then
      Dim ue As RowChangedEventArgs = New RowChangedEventArgs()
      ue.OldRowIndex = prv_LastCurrentRowIndex
      ue.NewRowIndex = newRowIndex
      RaiseEvent CurrentRowChanged(Me, ue)
      ' This is updated after raising, so handlers reading LastCurrentRowIndex still see the
      ' previous row.
      prv_LastCurrentRowIndex = newRowIndex
    End If
  End Sub

  ''' <summary>
  ''' Makes the last data row (not the new-row line) current and selected, e.g. after a row was
  ''' added to the bound table.
  ''' </summary>
  Public Sub SelectLastRow()
    Dim r As DataGridViewRow = Rows.Cast(Of DataGridViewRow).LastOrDefault(Function(x) Not x.IsNewRow AndAlso x.Visible)
    If r Is Nothing Then Exit Sub
    Dim c As DataGridViewCell = r.Cells.Cast(Of DataGridViewCell).FirstOrDefault(Function(x) x.Visible)
    ClearSelection()
    If c IsNot Nothing Then CurrentCell = c
    r.Selected = True
  End Sub

  ''' <summary>
  ''' Moves to the next visible cell to the right; after the last column it goes on in the next row
  ''' at firstColumn (the columns before it are fixed ones, e.g. day and sums).
  ''' </summary>
  Public Sub FocusNextCell(firstColumn As Integer)
    MoveCurrentCell(Me, 1, firstColumn, ColumnCount - 1)
  End Sub

  ''' <summary>
  ''' Moves to the previous visible cell; before firstColumn it goes on at the end of the row above.
  ''' </summary>
  Public Sub FocusLastCell(firstColumn As Integer)
    MoveCurrentCell(Me, -1, firstColumn, ColumnCount - 1)
  End Sub

  ''' <summary>
  ''' Handles a key pressed in another control (e.g. the search box) as if pressed in the grid, so the
  ''' arrow keys move the current row.
  ''' </summary>
  Public Sub TriggerKeyDown(e As KeyEventArgs)
    OnKeyDown(e)
  End Sub

  ''' <summary>
  ''' Steps the current cell by steps visible cells between the columns firstColumn and lastColumn,
  ''' wrapping into the next (previous) row. It stays put at the first or last row.
  ''' </summary>
  Friend Shared Sub MoveCurrentCell(dg As DataGridView, steps As Integer, firstColumn As Integer, lastColumn As Integer)
    If dg.CurrentCell Is Nothing Then Exit Sub
    Dim cells As New List(Of DataGridViewCell)
    For Each r As DataGridViewRow In dg.Rows
      If Not r.Visible Then Continue For
      For i As Integer = Math.Max(firstColumn, 0) To Math.Min(lastColumn, dg.ColumnCount - 1)
        If dg.Columns(i).Visible Then cells.Add(r.Cells(i))
      Next
    Next
    If cells.Count = 0 Then Exit Sub
    Dim cur As DataGridViewCell = dg.CurrentCell
    Dim pos As Integer = cells.IndexOf(cur)
    If pos < 0 Then
      ' From a column outside the range, the nearest cell in the moving direction is the first step.
      Dim after As Integer = cells.FindIndex(Function(c) c.RowIndex > cur.RowIndex OrElse (c.RowIndex = cur.RowIndex AndAlso c.ColumnIndex > cur.ColumnIndex))
      If after < 0 Then after = cells.Count
      pos = after
      If steps > 0 Then pos -= 1
    End If
    pos = Math.Max(0, Math.Min(cells.Count - 1, pos + steps))
    dg.CurrentCell = cells(pos)
  End Sub

End Class

''' <summary>
''' For plain DataGridViews: steps the current cell to the right, the column lastColumn and those after it
''' are left out (e.g. a delete button column), the next row follows the end of a row.
''' </summary>
Public Module DataGridViewFocus
  Public Sub FocusNextCell(dg As DataGridView, steps As Integer, lastColumn As Integer)
    DataGridViewX.MoveCurrentCell(dg, steps, 0, lastColumn - 1)
  End Sub
End Module
