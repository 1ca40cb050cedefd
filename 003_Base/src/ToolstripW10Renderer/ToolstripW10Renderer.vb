''' <summary>
''' Flat tool strip look (Windows 10): plain background in the strip's BackColor, no gradients, no
''' rounded edges; hovered items get a light blue box, pressed or checked ones a darker one.
''' </summary>
Public Class ToolstripW10Renderer : Inherits ToolStripProfessionalRenderer

    Private Shared ReadOnly HoverBack As Color = Color.FromArgb(229, 243, 255)
    Private Shared ReadOnly PressedBack As Color = Color.FromArgb(204, 232, 255)
    Private Shared ReadOnly ItemBorder As Color = Color.FromArgb(153, 209, 255)

    Public Sub New()
        RoundedEdges = False
    End Sub

    Protected Overrides Sub OnRenderToolStripBackground(e As ToolStripRenderEventArgs)
        If TypeOf e.ToolStrip Is ToolStripDropDown Then
            MyBase.OnRenderToolStripBackground(e)
        Else
            Using b As New SolidBrush(e.BackColor)
                e.Graphics.FillRectangle(b, e.AffectedBounds)
            End Using
        End If
    End Sub

    Protected Overrides Sub OnRenderToolStripBorder(e As ToolStripRenderEventArgs)
        ' Only drop-down menus keep their frame.
        If TypeOf e.ToolStrip Is ToolStripDropDown Then MyBase.OnRenderToolStripBorder(e)
    End Sub

    Protected Overrides Sub OnRenderButtonBackground(e As ToolStripItemRenderEventArgs)
        Dim btn = TryCast(e.Item, ToolStripButton)
        FillItem(e, btn IsNot Nothing AndAlso btn.Checked)
    End Sub

    Protected Overrides Sub OnRenderDropDownButtonBackground(e As ToolStripItemRenderEventArgs)
        FillItem(e, False)
    End Sub

    Protected Overrides Sub OnRenderSplitButtonBackground(e As ToolStripItemRenderEventArgs)
        FillItem(e, False)
        ' The arrow part is drawn by the base renderer on top of the flat box.
        Dim sb = DirectCast(e.Item, ToolStripSplitButton)
        DrawArrow(New ToolStripArrowRenderEventArgs(e.Graphics, sb, sb.DropDownButtonBounds, sb.ForeColor, ArrowDirection.Down))
    End Sub

    Protected Overrides Sub OnRenderMenuItemBackground(e As ToolStripItemRenderEventArgs)
        If e.Item.Enabled Then FillItem(e, False) Else MyBase.OnRenderMenuItemBackground(e)
    End Sub

    Private Shared Sub FillItem(e As ToolStripItemRenderEventArgs, isChecked As Boolean)
        Dim back As Color
        If e.Item.Pressed OrElse isChecked Then
            back = PressedBack
        ElseIf e.Item.Selected Then
            back = HoverBack
        Else
            Exit Sub
        End If
        Dim r As New Rectangle(Point.Empty, e.Item.Size)
        If TypeOf e.Item Is ToolStripMenuItem AndAlso TypeOf e.ToolStrip Is ToolStripDropDown Then r.Inflate(-2, 0)
        Using b As New SolidBrush(back), p As New Pen(ItemBorder)
            e.Graphics.FillRectangle(b, r)
            e.Graphics.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
        End Using
    End Sub

End Class
