Imports System.ComponentModel

''' <summary>
''' Base form of the program's windows. It draws its own frame: a title bar (FormBorderPanel) with the
''' header Image, the Text and the system buttons (FormBorderButton, FormBorderMaximizeButton), and a
''' thin border by which sizeable styles are resized. FormStyle picks the variant.
''' ATFormReloading is set by the forms while they fill their controls, so that their change
''' handlers skip.
''' </summary>
Public Class ATForm : Inherits Form

    ''' <summary>
    ''' DotNet, Form and basic_deaktiviert keep the Windows frame; Simple and UserControlHosting have
    ''' no frame at all (forms hosted in another control); NoSysButtons has a title bar without
    ''' buttons; the Fixed/Dialog/Single/Static/SubDialog/ToolWindow kinds cannot be resized; Small,
    ''' the tool windows, CompactSmallIcon and PixelLight have a low title bar; Fixed_NoIcon shows no
    ''' Image; Dialog_Green has a green title bar. All others are the sizeable standard frame.
    ''' </summary>
    Public Enum ATFormBorderStyle
        [Default]
        APOTimer
        ATClientBorder
        ATFixed
        CHRONOS
        Child
        CompactSmallIcon
        Dialog
        Dialog_Green
        DotNet
        Fixed
        Fixed_NoIcon
        Form
        Gradient
        Header
        MDI
        Modern
        NewStyle
        NoSysButtons
        Normal
        Pinbox
        Pinup
        PixelLight
        Resizable
        ResizableToolWindow
        Resizeable
        RibbonWithIcon
        Simple
        [Single]
        SizableTopAndSides
        Sizeable
        Small
        StandardSizeable
        StaticBorder
        Style1
        SubDialogBorder
        ToolWindow
        UserControlHosting
        basic_deaktiviert
    End Enum

    Private Const Grip As Integer = 4
    ''' <summary>
    ''' Mono's MDI window manager keeps handling a child after MdiParent is cleared and fails on its
    ''' next move, so there the pin button stays hidden.
    ''' </summary>
    Private Shared ReadOnly CanUnpin As Boolean = Type.GetType("Mono.Runtime") Is Nothing

    Private ReadOnly pnlHeader As New FormBorderPanel.FormBorderPanel With {.Dock = DockStyle.Top, .BorderVisible = AnchorStyles.Bottom}
    Private ReadOnly picImage As New PictureBox With {.Dock = DockStyle.Left, .SizeMode = PictureBoxSizeMode.Zoom, .Padding = New Padding(4, 3, 2, 3)}
    Private ReadOnly lblTitle As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft, .AutoEllipsis = True}
    Private ReadOnly cmdUnpin As New FormBorderButton.FormBorderButton With {.DisplaySymbol = FormBorderButton.FormBorderButton.DisplaySymbolType.Unpin}
    Private ReadOnly cmdMinimize As New FormBorderButton.FormBorderButton With {.DisplaySymbol = FormBorderButton.FormBorderButton.DisplaySymbolType.Minimize}
    Private ReadOnly cmdMaximize As New FormBorderMaximizeButton.FormBorderMaximizeButton
    Private ReadOnly cmdClose As New FormBorderButton.FormBorderButton With {.DisplaySymbol = FormBorderButton.FormBorderButton.DisplaySymbolType.Close}
    Private ReadOnly prv_HeaderMover As MoveFormHelper
    Private ReadOnly prv_TitleMover As MoveFormHelper

    Private prv_FormStyle As ATFormBorderStyle = ATFormBorderStyle.Default
    Private prv_UnpinBox As Boolean
    ''' <summary>The MDI window an unpinned form returns to.</summary>
    Private prv_PinnedTo As Form
    Private prv_ResizeEdges As AnchorStyles
    Private prv_ResizeStart As Point
    Private prv_ResizeBounds As Rectangle
    Private prv_EdgeCursor As Boolean

    Public Sub New()
        ' The designer's InitializeComponent and the form's Load set values that raise the forms'
        ' change handlers; they skip until the form is shown.
        ATFormReloading = True
        lblTitle.Font = New Font(Font, FontStyle.Bold)
        lblTitle.ForeColor = ColorTable.Foreground.Form_Title
        ' Docking goes from the last control to the first: the close button ends up on the right.
        pnlHeader.Controls.Add(lblTitle)
        pnlHeader.Controls.Add(picImage)
        For Each b As Button In {cmdUnpin, cmdMinimize, cmdMaximize, cmdClose}
            b.Dock = DockStyle.Right
            b.TabStop = False
            pnlHeader.Controls.Add(b)
        Next
        cmdClose.MouseHoverColor1 = Color.FromArgb(232, 17, 35)
        cmdClose.MouseHoverColor2 = cmdClose.MouseHoverColor1
        cmdClose.ForeColorHovered = Color.White
        Controls.Add(pnlHeader)
        AddHandler cmdClose.Click, Sub() Close()
        AddHandler cmdMinimize.Click, Sub() WindowState = FormWindowState.Minimized
        AddHandler cmdMaximize.Click, Sub() ToggleMaximized()
        AddHandler cmdUnpin.Click, Sub() TogglePinned()
        AddHandler lblTitle.DoubleClick, Sub() If MaximizeBox AndAlso IsSizeable Then ToggleMaximized()
        prv_HeaderMover = New MoveFormHelper(pnlHeader, Me)
        prv_TitleMover = New MoveFormHelper(lblTitle, Me)
        ApplyStyle()
    End Sub

#Region "Properties"
    ''' <summary>
    ''' True while the form fills its controls; change handlers return early then.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ATFormReloading As Boolean

    Public Property FormStyle As ATFormBorderStyle
        Get
            Return prv_FormStyle
        End Get
        Set(value As ATFormBorderStyle)
            prv_FormStyle = value
            ApplyStyle()
        End Set
    End Property

    ''' <summary>Icon shown at the left of the title bar.</summary>
    Public Property Image As Image
        Get
            Return picImage.Image
        End Get
        Set(value As Image)
            picImage.Image = value
            ShowButtons()
        End Set
    End Property

    ''' <summary>
    ''' Shows the pin button, which takes an MDI child out of the main window and puts it back.
    ''' </summary>
    Public Property UnpinBox As Boolean
        Get
            Return prv_UnpinBox
        End Get
        Set(value As Boolean)
            prv_UnpinBox = value
            ShowButtons()
        End Set
    End Property

    Public Shadows Property MaximizeBox As Boolean
        Get
            Return MyBase.MaximizeBox
        End Get
        Set(value As Boolean)
            MyBase.MaximizeBox = value
            ShowButtons()
        End Set
    End Property

    Public Shadows Property MinimizeBox As Boolean
        Get
            Return MyBase.MinimizeBox
        End Get
        Set(value As Boolean)
            MyBase.MinimizeBox = value
            ShowButtons()
        End Set
    End Property
#End Region

#Region "Style"
    Private ReadOnly Property IsNative As Boolean
        Get
            Return prv_FormStyle = ATFormBorderStyle.DotNet OrElse prv_FormStyle = ATFormBorderStyle.Form OrElse prv_FormStyle = ATFormBorderStyle.basic_deaktiviert
        End Get
    End Property

    Private ReadOnly Property HasHeader As Boolean
        Get
            Return Not IsNative AndAlso prv_FormStyle <> ATFormBorderStyle.Simple AndAlso prv_FormStyle <> ATFormBorderStyle.UserControlHosting
        End Get
    End Property

    Private ReadOnly Property IsSizeable As Boolean
        Get
            Select Case prv_FormStyle
                Case ATFormBorderStyle.ATFixed, ATFormBorderStyle.Dialog, ATFormBorderStyle.Dialog_Green, ATFormBorderStyle.Fixed,
                     ATFormBorderStyle.Fixed_NoIcon, ATFormBorderStyle.Single, ATFormBorderStyle.StaticBorder,
                     ATFormBorderStyle.SubDialogBorder, ATFormBorderStyle.ToolWindow, ATFormBorderStyle.Simple,
                     ATFormBorderStyle.UserControlHosting
                    Return False
            End Select
            Return True
        End Get
    End Property

    Private Sub ApplyStyle()
        SuspendLayout()
        FormBorderStyle = If(IsNative, Windows.Forms.FormBorderStyle.Sizable, Windows.Forms.FormBorderStyle.None)
        pnlHeader.Visible = HasHeader
        Padding = If(HasHeader, New Padding(If(IsSizeable, Grip, 1)), New Padding(0))
        Select Case prv_FormStyle
            Case ATFormBorderStyle.Small, ATFormBorderStyle.ToolWindow, ATFormBorderStyle.ResizableToolWindow,
                 ATFormBorderStyle.CompactSmallIcon, ATFormBorderStyle.PixelLight
                pnlHeader.Height = 22
            Case Else
                pnlHeader.Height = 28
        End Select
        Dim back As Color = If(prv_FormStyle = ATFormBorderStyle.Dialog_Green, Color.FromArgb(200, 232, 200), ColorTable.Background.Form_Dark)
        pnlHeader.BackColor = back
        pnlHeader.BorderColor = Shade(back, 0.75)
        Dim hover As Color = Shade(back, 1.08), press As Color = Shade(back, 0.85), fore As Color = ColorTable.Foreground.Form_Title
        For Each b In {cmdUnpin, cmdMinimize, cmdClose}
            b.StartColor = back : b.EndColor = back : b.Transparent1 = 255 : b.Transparent2 = 255
            b.MouseClickColor1 = press : b.MouseClickColor2 = press : b.ForeColor = fore
            If b IsNot cmdClose Then b.MouseHoverColor1 = hover : b.MouseHoverColor2 = hover
        Next
        With cmdMaximize
            .StartColor = back : .EndColor = back : .Transparent1 = 255 : .Transparent2 = 255
            .MouseClickColor1 = press : .MouseClickColor2 = press : .ForeColor = fore
            .MouseHoverColor1 = hover : .MouseHoverColor2 = hover
        End With
        ShowButtons()
        ResumeLayout()
        Invalidate()
    End Sub

    Private Shared Function Shade(c As Color, factor As Double) As Color
        Return Color.FromArgb(Math.Min(255, CInt(c.R * factor)), Math.Min(255, CInt(c.G * factor)), Math.Min(255, CInt(c.B * factor)))
    End Function

    Private Sub ShowButtons()
        Dim sysButtons As Boolean = prv_FormStyle <> ATFormBorderStyle.NoSysButtons
        picImage.Visible = picImage.Image IsNot Nothing AndAlso prv_FormStyle <> ATFormBorderStyle.Fixed_NoIcon
        picImage.Width = pnlHeader.Height
        cmdUnpin.Visible = sysButtons AndAlso prv_UnpinBox AndAlso CanUnpin AndAlso (MdiParent IsNot Nothing OrElse prv_PinnedTo IsNot Nothing)
        cmdUnpin.TopLevel = MdiParent Is Nothing
        ' A frameless MDI child would keep no caption to be restored by, so it is not minimized.
        cmdMinimize.Visible = sysButtons AndAlso MinimizeBox AndAlso MdiParent Is Nothing
        cmdMaximize.Visible = sysButtons AndAlso MaximizeBox AndAlso IsSizeable
        cmdMaximize.IsMaximized = WindowState = FormWindowState.Maximized
        cmdClose.Visible = sysButtons AndAlso ControlBox
    End Sub

    Private Sub ToggleMaximized()
        If WindowState = FormWindowState.Maximized Then
            WindowState = FormWindowState.Normal
        Else
            ' A frameless window would otherwise cover the task bar.
            If MdiParent Is Nothing Then MaximizedBounds = Screen.FromControl(Me).WorkingArea
            WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub TogglePinned()
        If MdiParent IsNot Nothing Then
            prv_PinnedTo = MdiParent
            MdiParent = Nothing
        ElseIf prv_PinnedTo IsNot Nothing AndAlso Not prv_PinnedTo.IsDisposed Then
            MdiParent = prv_PinnedTo
            prv_PinnedTo = Nothing
        End If
        Show()
        Activate()
        ShowButtons()
    End Sub
#End Region

#Region "Overrides"
    Protected Overrides Sub OnShown(e As EventArgs)
        ATFormReloading = False
        MyBase.OnShown(e)
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        lblTitle.Text = Text
    End Sub

    Protected Overrides Sub OnFontChanged(e As EventArgs)
        MyBase.OnFontChanged(e)
        lblTitle.Font = New Font(Font, FontStyle.Bold)
    End Sub

    Protected Overrides Sub OnParentChanged(e As EventArgs)
        MyBase.OnParentChanged(e)
        ShowButtons()
    End Sub

    Protected Overrides Sub OnSizeChanged(e As EventArgs)
        MyBase.OnSizeChanged(e)
        cmdMaximize.IsMaximized = WindowState = FormWindowState.Maximized
        Invalidate()
    End Sub

    ''' <summary>
    ''' The title bar stays the first control to dock, so it is always on top of the form's own
    ''' docked tool strips.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        If e.Control IsNot pnlHeader Then Controls.SetChildIndex(pnlHeader, Controls.Count - 1)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        If HasHeader Then
            Using p As New Pen(pnlHeader.BorderColor)
                e.Graphics.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
            End Using
        End If
    End Sub

    ''' <summary>Edges of the frame under p (client coordinates) that a drag would move.</summary>
    Private Function EdgesAt(p As Point) As AnchorStyles
        Dim a As AnchorStyles = AnchorStyles.None
        If Not HasHeader OrElse Not IsSizeable OrElse WindowState <> FormWindowState.Normal Then Return a
        If p.X < Grip Then a = a Or AnchorStyles.Left
        If p.X >= Width - Grip Then a = a Or AnchorStyles.Right
        If p.Y < Grip Then a = a Or AnchorStyles.Top
        If p.Y >= Height - Grip Then a = a Or AnchorStyles.Bottom
        Return a
    End Function

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button <> MouseButtons.Left Then Exit Sub
        prv_ResizeEdges = EdgesAt(e.Location)
        prv_ResizeStart = MousePosition
        prv_ResizeBounds = Bounds
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        prv_ResizeEdges = AnchorStyles.None
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        If prv_EdgeCursor AndAlso prv_ResizeEdges = AnchorStyles.None Then Cursor = Cursors.Default : prv_EdgeCursor = False
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If prv_ResizeEdges = AnchorStyles.None Then
            Dim a As AnchorStyles = EdgesAt(e.Location)
            If a = (AnchorStyles.Left Or AnchorStyles.Top) OrElse a = (AnchorStyles.Right Or AnchorStyles.Bottom) Then
                Cursor = Cursors.SizeNWSE
            ElseIf a = (AnchorStyles.Left Or AnchorStyles.Bottom) OrElse a = (AnchorStyles.Right Or AnchorStyles.Top) Then
                Cursor = Cursors.SizeNESW
            ElseIf a = AnchorStyles.Left OrElse a = AnchorStyles.Right Then
                Cursor = Cursors.SizeWE
            ElseIf a <> AnchorStyles.None Then
                Cursor = Cursors.SizeNS
            ElseIf prv_EdgeCursor Then
                Cursor = Cursors.Default
            End If
            prv_EdgeCursor = a <> AnchorStyles.None
            Exit Sub
        End If
        Dim dx As Integer = MousePosition.X - prv_ResizeStart.X
        Dim dy As Integer = MousePosition.Y - prv_ResizeStart.Y
        Dim minW As Integer = Math.Max(MinimumSize.Width, 120)
        Dim minH As Integer = Math.Max(MinimumSize.Height, pnlHeader.Height + 2 * Grip)
        Dim r As Rectangle = prv_ResizeBounds
        If prv_ResizeEdges.HasFlag(AnchorStyles.Right) Then r.Width = Math.Max(minW, r.Width + dx)
        If prv_ResizeEdges.HasFlag(AnchorStyles.Bottom) Then r.Height = Math.Max(minH, r.Height + dy)
        If prv_ResizeEdges.HasFlag(AnchorStyles.Left) Then
            r.Width = Math.Max(minW, r.Width - dx)
            r.X = prv_ResizeBounds.Right - r.Width
        End If
        If prv_ResizeEdges.HasFlag(AnchorStyles.Top) Then
            r.Height = Math.Max(minH, r.Height - dy)
            r.Y = prv_ResizeBounds.Bottom - r.Height
        End If
        Bounds = r
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            prv_HeaderMover.Dispose()
            prv_TitleMover.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

End Class
