Imports Chronos.Extensions

Public Class DataGridZoomHelper

    ''' <summary>
    ''' ZoomChanging is raised before any change and can cancel it. ZoomChanged follows once the new
    ''' zoom has been applied, and it carries the grid and the new value.
    ''' </summary>
    Public Event ZoomChanging(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    Public Event ZoomChanged(ByVal sender As Object, ByVal e As ZoomEventArgs)

    Private prv_Grid As DataGridView
    Public Property Grid As DataGridView
        Get
            Return prv_Grid
        End Get
        Set(value As DataGridView)
            If (value Is Nothing) Then Throw New NoNullAllowedException("Property DataGridZoomHelper.Grid")
            prv_Grid = value
            ' Captures the current widths, heights and fonts as the unzoomed baseline. Every zoom
            ' scales from these values, never from earlier zoomed ones. Rows or columns added
            ' after the grid is assigned are not in these lists and are not scaled.
            ColumnDefaultData.Clear()
            For Each column As DataGridViewColumn In prv_Grid.Columns
                Dim c As New ColumnMetaData(column)
                ColumnDefaultData.Add(c)
            Next

            RowDefaultData.Clear()
            For Each row As DataGridViewRow In prv_Grid.Rows
                Dim r As New RowMetaData(row)
                RowDefaultData.Add(r)
            Next

            ' Reapplies an active zoom to a newly assigned grid. During construction prv_Zoom is
            ' still 1 from its initializer, so nothing is scaled then.
            If Zoom <> 1 Then DoZoom(Zoom)
        End Set
    End Property
    Private prv_Zoom As Single = 1
    Public Property Zoom As Single
        Get
            Return prv_Zoom
        End Get
        Set(value As Single)
            ' Clamps the value into the allowed range, so 3.5 becomes 3 with the default maximum.
            ' prv_Zoom is only updated inside DoZoom, so a cancelled change leaves Zoom as it was.
            If value < MinimumZoom Then value = MinimumZoom
            If value > MaximumZoom Then value = MaximumZoom

            If value <> prv_Zoom Then DoZoom(value)
        End Set
    End Property
    Private prv_MinimumZoom As Single = 0.2F
    Public Property MinimumZoom As Single
        Get
            Return prv_MinimumZoom
        End Get
        Set(value As Single)
            ' A bound that would invert the range is ignored without notice. Changing a bound does
            ' not re-clamp the current zoom.
            If value > MaximumZoom Then Return
            prv_MinimumZoom = value
        End Set
    End Property

    Private prv_MaximumZoom As Single = 3
    Public Property MaximumZoom As Single
        Get
            Return prv_MaximumZoom
        End Get
        Set(value As Single)
            If value < MinimumZoom Then Return
            prv_MaximumZoom = value
        End Set
    End Property

    Private ColumnDefaultData As New List(Of ColumnMetaData)
    Private RowDefaultData As New List(Of RowMetaData)

    Public Class ZoomEventArgs
        Inherits EventArgs
        Public Property Grid As DataGridView
        Public Property Zoom As Single
    End Class

    Public Sub New(ByVal grid As DataGridView)
        Me.Grid = grid
    End Sub

    Private Class ColumnMetaData
        Public Property DefaultHeaderFont As Font
        Public Property DefaultFont As Font
        Public Property DefaultWidth As Integer

        Private Column As DataGridViewColumn
        Private ZoomFont As Font
        Private ZoomHeaderFont As Font

        Public Sub New(ByVal column As DataGridViewColumn)
            Me.Column = column
            ' Mono's inherited style carries no font for a column without its own; the grid's font is used then.
            Me.DefaultHeaderFont = If(column.HeaderCell.InheritedStyle.Font, column.DataGridView.Font)
            Me.DefaultFont = If(column.InheritedStyle.Font, column.DataGridView.Font)

            Me.DefaultWidth = column.Width
        End Sub

        Public Sub DoZoom(ByVal zoom As Single)

            ' Scales from the stored width, for example 120 * 1.05 = 126. CInt rounds halves to
            ' even.
            Column.Width = CInt(DefaultWidth * zoom)

            ' The zoomed fonts are built anew from the defaults and assigned, and only then is the
            ' previous zoomed pair disposed, so the column never refers to a disposed font. The
            ' default fonts are taken from the grid and are never disposed here.
            Dim oldFont As Font = ZoomFont
            Dim oldHeaderFont As Font = ZoomHeaderFont
            ZoomFont = New Font(DefaultFont.Name, DefaultFont.Size * zoom, DefaultFont.Style)
            ZoomHeaderFont = New Font(DefaultHeaderFont.Name, DefaultHeaderFont.Size * zoom, DefaultHeaderFont.Style)
            Column.DefaultCellStyle.Font = ZoomFont
            Column.HeaderCell.Style.Font = ZoomHeaderFont
            oldFont?.Dispose()
            oldHeaderFont?.Dispose()

        End Sub

    End Class

    Private Class RowMetaData
        Public Property DefaultFont As Font
        Public Property DefaultHeight As Integer
        Private Row As DataGridViewRow
        Private CellFonts As New Dictionary(Of Integer, Font)
        Private ZoomFont As Font
        Private CellZoomFonts As New Dictionary(Of Integer, Font)

        Public Sub New(ByVal row As DataGridViewRow)
            Me.Row = row
            ' This is Nothing when the row has no font of its own, and DoZoom then scales only the
            ' height.
            Me.DefaultFont = row.DefaultCellStyle.Font
            Me.DefaultHeight = row.Height

            For i As Integer = 0 To row.Cells.Count - 1
                If row.Cells(i).Style?.Font IsNot Nothing Then CellFonts.Add(i, row.Cells(i).Style?.Font)
            Next
        End Sub

        Public Sub DoZoom(ByVal zoom As Single)
            Row.Height = CInt(DefaultHeight * zoom)
            If DefaultFont IsNot Nothing Then
                Dim oldFont As Font = ZoomFont
                ZoomFont = New Font(DefaultFont.Name, DefaultFont.Size * zoom, DefaultFont.Style)
                Row.DefaultCellStyle.Font = ZoomFont
                oldFont?.Dispose()
            End If
            For i As Integer = 0 To Row.Cells.Count - 1
                ' Cells that gain a style font after construction are captured on the first zoom
                ' that sees them. ContainsKey keeps the original font, because after a zoom
                ' Style.Font holds the zoomed font.
                If Row.Cells(i).Style?.Font IsNot Nothing Then
                    If Not CellFonts.ContainsKey(i) Then CellFonts.Add(i, Row.Cells(i).Style.Font)
                    Dim oldCellFont As Font = Nothing
                    CellZoomFonts.TryGetValue(i, oldCellFont)
                    CellZoomFonts(i) = New Font(CellFonts(i).Name, CellFonts(i).Size * zoom, CellFonts(i).Style)
                    Row.Cells(i).Style.Font = CellZoomFonts(i)
                    oldCellFont?.Dispose()
                End If
            Next


        End Sub

    End Class

    Public Sub ZoomIn()
        ' Steps by 0.05 from the current value, for example from 1 to 1.05. At a bound the clamped
        ' value equals Zoom, and nothing happens.
        Zoom += 0.05F
    End Sub

    Public Sub ZoomOut()
        Zoom -= 0.05F
    End Sub

    Public Sub ZoomReset()
        Zoom = 1
    End Sub

    Private Sub DoZoom(ByVal newZoom As Single)

        Dim e As New System.ComponentModel.CancelEventArgs(False)
        RaiseEvent ZoomChanging(Me, e)
        If e.Cancel Then Return

        ' Layout and painting stay suspended while every column and row is rescaled. The grid is
        ' then refreshed once.
        Grid.SuspendLayout()
        Grid.SuspendDrawing()

        ColumnDefaultData.ForEach(Sub(c) c.DoZoom(newZoom))
        RowDefaultData.ForEach(Sub(r) r.DoZoom(newZoom))

        Grid.ResumeDrawing()
        Grid.ResumeLayout()

        Grid.Refresh()


        ' Stored only after all scaling is done, so handlers of ZoomChanged read the new Zoom.
        prv_Zoom = newZoom
        RaiseEvent ZoomChanged(Me, New ZoomEventArgs With {.Grid = Grid, .Zoom = newZoom})

    End Sub

End Class
