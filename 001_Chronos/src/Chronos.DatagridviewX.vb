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

End Class
