' Cell version of the control balloon helpers. The tip is anchored in the grid at the cell's
' displayed rectangle and kept in the cell's Tag. The error state is shown through the cell's fore
' and selection colours, which HideBalloonTip resets to the column defaults.
Imports System.Runtime.CompilerServices

Namespace Extensions
Public Module DatagridviewCellExtension
    <Extension()> Public Sub HideBalloonTip(ByVal c As DataGridViewCell)
        If c.Tag IsNot Nothing AndAlso TypeOf c.Tag Is BalloonTip Then
            With DirectCast(c.Tag, BalloonTip)
                .Close()
            End With
            c.Tag = Nothing
        End If

        If c.Style.ForeColor <> c.OwningColumn.DefaultCellStyle.ForeColor Then c.Style.ForeColor = c.OwningColumn.DefaultCellStyle.ForeColor
        If c.Style.SelectionForeColor <> c.OwningColumn.DefaultCellStyle.SelectionForeColor Then c.Style.SelectionForeColor = c.OwningColumn.DefaultCellStyle.SelectionForeColor
    End Sub

    <Extension()> Public Sub ShowBalloonTip(c As DataGridViewCell, Message As String)
        ShowBalloonTip(c, Message, "Hinweis", BalloonTip.ICON.INFO)
    End Sub

    <Extension()> Public Sub ShowBalloonTip(c As DataGridViewCell, Message As String, Title As String,
                                            icon As BalloonTip.ICON)

        Dim dg As DataGridView = c.DataGridView
        ' GetCellDisplayRectangle returns an empty rectangle for cells that are not displayed, so
        ' the tip then anchors near the grid's top-left corner.
        Dim rect As Rectangle = dg.GetCellDisplayRectangle(c.ColumnIndex, c.RowIndex, False)
        Dim point As Point = rect.Location + New Size(CInt(rect.Width * 0.9), CInt(rect.Height * 0.5))
        ' This is read before HideBalloonTip resets the colours; a cell already in error colour
        ' keeps that colour but gets no new tip.
        Dim bErrorPresent As Boolean = c.Style.ForeColor = ColorTable.Foreground.DatagridCell_Error

        HideBalloonTip(c)

        If c.Style.ForeColor <> ColorTable.Foreground.DatagridCell_Error Then c.Style.ForeColor = ColorTable.Foreground.DatagridCell_Error
        If c.Style.SelectionForeColor <> ColorTable.Foreground.DatagridCell_Error Then c.Style.SelectionForeColor = ColorTable.Foreground.DatagridCell_Error


        If Not bErrorPresent Then c.Tag = New BalloonTip(Title, Message, dg, icon, 5000, point)
    End Sub
End Module
End Namespace
