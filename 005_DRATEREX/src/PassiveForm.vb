''' <summary>
''' Form used as a floating window. It adds a tool-window style, a no-activate style and a
''' drop-shadow class style to its creation parameters, and it reports ShowWithoutActivation as
''' True, so showing it leaves focus where it was.
''' </summary>
Public Class PassiveForm
    Private Const CS_DROPSHADOW = &H20000

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Protected Overloads Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams

            ' tool window (WS_EX_TOOLWINDOW)
            cp.ExStyle = cp.ExStyle Or &H80

            ' do not activate when shown (WS_EX_NOACTIVATE)
            cp.ExStyle = cp.ExStyle Or &H8000000

            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW

            Return cp
        End Get
    End Property

    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            Return True
        End Get
    End Property
End Class
