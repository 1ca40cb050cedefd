Imports System.ComponentModel

''' <summary>
''' Group box whose title bar folds the content (ClientArea) away and back on a click. The frame is
''' drawn in BorderColor, BorderSize gives its width per side.
''' </summary>
Public Class CollapseGroupBox : Inherits Panel
    Implements ISupportInitialize

    Private Const TitleHeight As Integer = 20
    Private ReadOnly lblTitle As New Label With {.Dock = DockStyle.Top, .Height = TitleHeight, .TextAlign = ContentAlignment.MiddleLeft, .Cursor = Cursors.Hand}
    ''' <summary>
    ''' ClientArea is added before lblTitle, so the title docks first and takes the top strip. The
    ''' Fill panel then gets only the space left below it.
    ''' </summary>
    Private ReadOnly prv_ClientArea As New Panel With {.Dock = DockStyle.Fill, .Name = "ClientArea"}
    Private prv_Collapsed As Boolean
    ''' <summary>
    ''' Set only when the box collapses; 0 until then. On expanding, a recorded 0 leaves the current
    ''' height unchanged.
    ''' </summary>
    Private prv_ExpandedHeight As Integer
    Private prv_Title As String = String.Empty
    Private prv_BorderSize As New Padding(1)
    Private prv_BorderColor As Color = SystemColors.ControlDark

    Public Sub New()
        DoubleBuffered = True
        Controls.Add(prv_ClientArea)
        Controls.Add(lblTitle)
        ' A click on the title only flips Collapsed; the setter does the resizing and changes the
        ' +/− marker.
        AddHandler lblTitle.Click, Sub() Collapsed = Not Collapsed
        ShowTitle()
    End Sub

    ''' <summary>
    ''' ClientArea is read-only, so Content lets the designer write the controls placed inside it
    ''' instead of replacing the panel.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public ReadOnly Property ClientArea As Panel
        Get
            Return prv_ClientArea
        End Get
    End Property

    Public Property Title As String
        Get
            Return prv_Title
        End Get
        Set(value As String)
            prv_Title = value
            ' Rebuilds the label text so the +/− marker stays in front of the new title.
            ShowTitle()
        End Set
    End Property

    Public Property TitleFont As Font
        Get
            Return lblTitle.Font
        End Get
        Set(value As Font)
            lblTitle.Font = value
        End Set
    End Property

    Public Property BorderSize As Padding
        Get
            Return prv_BorderSize
        End Get
        Set(value As Padding)
            prv_BorderSize = value
            Invalidate()
        End Set
    End Property

    Public Property BorderColor As Color
        Get
            Return prv_BorderColor
        End Get
        Set(value As Color)
            prv_BorderColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Collapsed leaves only the title bar; expanding restores the height the box had before.
    ''' </summary>
    Public Property Collapsed As Boolean
        Get
            Return prv_Collapsed
        End Get
        Set(value As Boolean)
            If prv_Collapsed = value Then Exit Property
            prv_Collapsed = value
            If value Then
                ' The height is remembered before shrinking. A 200 px box with no padding
                ' collapses to 20 px and expands back to 200.
                prv_ExpandedHeight = Height
                prv_ClientArea.Visible = False
                ' Collapsed height is the title bar plus vertical padding; the hidden ClientArea
                ' takes no space.
                Height = Padding.Vertical + TitleHeight
            Else
                prv_ClientArea.Visible = True
                If prv_ExpandedHeight > 0 Then Height = prv_ExpandedHeight
            End If
            ShowTitle()
        End Set
    End Property

    Private Sub ShowTitle()
        lblTitle.Text = If(prv_Collapsed, "+ ", "− ") & prv_Title
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' Four strips are painted over the base paint, each as wide as its BorderSize side.
        ' Padding(1,2,1,2) gives 1 px left and right and 2 px top and bottom.
        Using b As New SolidBrush(prv_BorderColor)
            With prv_BorderSize
                e.Graphics.FillRectangle(b, 0, 0, Width, .Top)
                e.Graphics.FillRectangle(b, 0, Height - .Bottom, Width, .Bottom)
                e.Graphics.FillRectangle(b, 0, 0, .Left, Height)
                e.Graphics.FillRectangle(b, Width - .Right, 0, .Right, Height)
            End With
        End Using
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        ' The bottom and right strips are placed from Height and Width, so a resize must repaint
        ' them or stale strips stay behind.
        Invalidate()
    End Sub

    ''' <summary>The designer brackets its settings with these (frmPrintmanagerReports); nothing waits for the end.</summary>
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    ''' <summary>
    ''' Nothing happens here; the designer's settings take effect as each property is assigned.
    ''' </summary>
    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class
