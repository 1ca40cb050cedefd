' Provides a fixed palette of colour families with numbered shades and turns priorities and
' brightness levels into colours. GetAluminium picks a light or dark aluminium shade to pair with
' a given colour. GetColorPack uses it to fill a table of ColorPacks, built on the first call and
' indexed by the integer value of a PriorityLevel, and GetColor reads the Background of the chosen
' pack. GetPot hands out a new queue holding one shade of each of eight families.
Imports System.Drawing

Namespace Tango
''' <summary>Colors used in the tango desktop project used as colorscheme.</summary>
Public NotInheritable Class Colors
    ''' <summary>
    ''' Stays Nothing until the first GetColorPack call fills it, and is reused after that. Its
    ''' entries line up with the PriorityLevel values None = 0 through Fatal = 8. Because the field
    ''' is public, anything assigned to it replaces the table that GetColorPack and GetColor read.
    ''' </summary>
    Public Shared _priorityColorPacks As ColorPack()

    'http://tango.freedesktop.org/Tango_Icon_Theme_Guidelines
    Private Shared ReadOnly _butter1 As Color = System.Drawing.Color.FromArgb(255, 252, 233, 79)
    ''' <summary>
    ''' In each family, shade 1 has the highest channel values and shade 3 the lowest. GetPot maps
    ''' Brightness.Light, Medium and Dark onto shades 1, 2 and 3 in that order.
    ''' </summary>
    Private Shared ReadOnly _butter2 As Color = System.Drawing.Color.FromArgb(255, 237, 212, 0)
    Private Shared ReadOnly _butter3 As Color = System.Drawing.Color.FromArgb(255, 196, 160, 0)

    Private Shared ReadOnly _orange1 As Color = System.Drawing.Color.FromArgb(255, 252, 175, 62)
    Private Shared ReadOnly _orange2 As Color = System.Drawing.Color.FromArgb(255, 245, 121, 0)
    Private Shared ReadOnly _orange3 As Color = System.Drawing.Color.FromArgb(255, 206, 92, 0)

    Private Shared ReadOnly _chocolate1 As Color = System.Drawing.Color.FromArgb(255, 233, 185, 110)
    Private Shared ReadOnly _chocolate2 As Color = System.Drawing.Color.FromArgb(255, 193, 125, 17)
    Private Shared ReadOnly _chocolate3 As Color = System.Drawing.Color.FromArgb(255, 143, 89, 2)

    Private Shared ReadOnly _chameleon1 As Color = System.Drawing.Color.FromArgb(255, 138, 226, 52)
    Private Shared ReadOnly _chameleon2 As Color = System.Drawing.Color.FromArgb(255, 115, 210, 22)
    Private Shared ReadOnly _chameleon3 As Color = System.Drawing.Color.FromArgb(255, 78, 154, 6)

    Private Shared ReadOnly _skyblue1 As Color = System.Drawing.Color.FromArgb(255, 114, 159, 207)
    Private Shared ReadOnly _skyblue2 As Color = System.Drawing.Color.FromArgb(255, 52, 101, 164)
    Private Shared ReadOnly _skyblue3 As Color = System.Drawing.Color.FromArgb(255, 32, 74, 135)

    ''' <summary>
    ''' The Blue shades are exposed as properties, but GetPot never puts them in a queue.
    ''' </summary>
    Private Shared ReadOnly _blue1 As Color = System.Drawing.Color.FromArgb(255, 153, 204, 255)
    Private Shared ReadOnly _blue2 As Color = System.Drawing.Color.FromArgb(255, 51, 153, 255)
    Private Shared ReadOnly _blue3 As Color = System.Drawing.Color.FromArgb(255, 0, 128, 255)

    Private Shared ReadOnly _plum1 As Color = System.Drawing.Color.FromArgb(255, 173, 127, 168)
    Private Shared ReadOnly _plum2 As Color = System.Drawing.Color.FromArgb(255, 117, 80, 123)
    Private Shared ReadOnly _plum3 As Color = System.Drawing.Color.FromArgb(255, 92, 53, 102)

    Private Shared ReadOnly _scarletRed1 As Color = System.Drawing.Color.FromArgb(255, 239, 41, 41)
    Private Shared ReadOnly _scarletRed2 As Color = System.Drawing.Color.FromArgb(255, 204, 0, 0)
    Private Shared ReadOnly _scarletRed3 As Color = System.Drawing.Color.FromArgb(255, 164, 0, 0)

    ''' <summary>
    ''' Aluminium runs from shade 1 (238, 238, 236) down to shade 6 (46, 52, 54). GetAluminium only
    ''' ever returns these two ends as contrast colours.
    ''' </summary>
    Private Shared ReadOnly _aluminium1 As Color = System.Drawing.Color.FromArgb(255, 238, 238, 236)
    Private Shared ReadOnly _aluminium2 As Color = System.Drawing.Color.FromArgb(255, 211, 215, 207)
    Private Shared ReadOnly _aluminium3 As Color = System.Drawing.Color.FromArgb(255, 186, 189, 182)
    Private Shared ReadOnly _aluminium4 As Color = System.Drawing.Color.FromArgb(255, 136, 138, 133)
    Private Shared ReadOnly _aluminium5 As Color = System.Drawing.Color.FromArgb(255, 85, 87, 83)
    Private Shared ReadOnly _aluminium6 As Color = System.Drawing.Color.FromArgb(255, 46, 52, 54)

    ''' <summary>
    ''' Every member is Shared, so the class has no instances.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared ReadOnly Property Butter_1() As Color
        Get
            Return _butter1
        End Get
    End Property
    Public Shared ReadOnly Property Butter_2() As Color
        Get
            Return _butter2
        End Get
    End Property
    Public Shared ReadOnly Property Butter_3() As Color
        Get
            Return _butter3
        End Get
    End Property

    Public Shared ReadOnly Property Orange_1() As Color
        Get
            Return _orange1
        End Get
    End Property
    Public Shared ReadOnly Property Orange_2() As Color
        Get
            Return _orange2
        End Get
    End Property
    Public Shared ReadOnly Property Orange_3() As Color
        Get
            Return _orange3
        End Get
    End Property

    Public Shared ReadOnly Property Chocolate_1() As Color
        Get
            Return _chocolate1
        End Get
    End Property
    Public Shared ReadOnly Property Chocolate_2() As Color
        Get
            Return _chocolate2
        End Get
    End Property
    Public Shared ReadOnly Property Chocolate_3() As Color
        Get
            Return _chocolate3
        End Get
    End Property

    Public Shared ReadOnly Property Chameleon_1() As Color
        Get
            Return _chameleon1
        End Get
    End Property
    Public Shared ReadOnly Property Chameleon_2() As Color
        Get
            Return _chameleon2
        End Get
    End Property
    Public Shared ReadOnly Property Chameleon_3() As Color
        Get
            Return _chameleon3
        End Get
    End Property

    Public Shared ReadOnly Property SkyBlue_1() As Color
        Get
            Return _skyblue1
        End Get
    End Property
    Public Shared ReadOnly Property SkyBlue_2() As Color
        Get
            Return _skyblue2
        End Get
    End Property
    Public Shared ReadOnly Property SkyBlue_3() As Color
        Get
            Return _skyblue3
        End Get
    End Property

    Public Shared ReadOnly Property Blue_1() As Color
        Get
            Return _blue1
        End Get
    End Property
    Public Shared ReadOnly Property Blue_2() As Color
        Get
            Return _blue2
        End Get
    End Property
    Public Shared ReadOnly Property Blue_3() As Color
        Get
            Return _blue3
        End Get
    End Property

    Public Shared ReadOnly Property Plum_1() As Color
        Get
            Return _plum1
        End Get
    End Property
    Public Shared ReadOnly Property Plum_2() As Color
        Get
            Return _plum2
        End Get
    End Property
    Public Shared ReadOnly Property Plum_3() As Color
        Get
            Return _plum3
        End Get
    End Property

    Public Shared ReadOnly Property ScarletRed_1() As Color
        Get
            Return _scarletRed1
        End Get
    End Property
    Public Shared ReadOnly Property ScarletRed_2() As Color
        Get
            Return _scarletRed2
        End Get
    End Property
    Public Shared ReadOnly Property ScarletRed_3() As Color
        Get
            Return _scarletRed3
        End Get
    End Property

    Public Shared ReadOnly Property Aluminium_1() As Color
        Get
            Return _aluminium1
        End Get
    End Property
    Public Shared ReadOnly Property Aluminium_2() As Color
        Get
            Return _aluminium2
        End Get
    End Property
    Public Shared ReadOnly Property Aluminium_3() As Color
        Get
            Return _aluminium3
        End Get
    End Property
    Public Shared ReadOnly Property Aluminium_4() As Color
        Get
            Return _aluminium4
        End Get
    End Property
    Public Shared ReadOnly Property Aluminium_5() As Color
        Get
            Return _aluminium5
        End Get
    End Property
    Public Shared ReadOnly Property Aluminium_6() As Color
        Get
            Return _aluminium6
        End Get
    End Property
    ''' <summary>
    ''' Returns the System.Drawing known colour directly rather than a stored field.
    ''' </summary>
    Public Shared ReadOnly Property Transparent() As Color
        Get
            Return Color.Transparent
        End Get
    End Property

    ''' <summary>
    ''' Returns the darkest aluminium for the light colours listed and the lightest aluminium for
    ''' everything else. For example, SkyBlue_1 gives _aluminium6, while SkyBlue_2 is not listed and
    ''' falls through to _aluminium1.
    ''' </summary>
    Public Shared Function GetAluminium(ByVal forThisColor As Color) As Color
        ' Select Case compares with the Color equality operator, which also checks whether a
        ' colour is named or known. A colour made with FromArgb from the same channels matches
        ' these fields, but a named colour such as Color.White does not and takes Case Else.
        Select Case forThisColor
            Case _butter1,
                _butter2,
                _orange1,
                _scarletRed1
                Return _aluminium6

            Case _chocolate1,
                _chameleon1,
                _chameleon2
                Return _aluminium6

            Case _skyblue1
                Return _aluminium6

            ' _blue3 is the only non-aluminium colour that is listed yet gets the light aluminium.
            Case _blue3
                Return _aluminium1

            ' The three lightest aluminium shades get the darkest one.
            Case _aluminium1,
                _aluminium2,
                _aluminium3
                Return _aluminium6

            Case _aluminium6
                Return _aluminium1
            ' Any unlisted colour, such as _butter3 or _plum2, gets _aluminium1.
            Case Else
                Return _aluminium1
        End Select
    End Function

    Public Shared Function GetColorPack(ByVal priority As PriorityLevel) As ColorPack
        ' The table is built only when the field is Nothing, so later calls reuse the same
        ' ColorPack instances.
        If (_priorityColorPacks Is Nothing) Then
            ' The entry order must follow the PriorityLevel declaration order, because aliases
            ' share their target's index. For example, High equals Warning, value 6, and gets the
            ' Orange pack; Normal equals Information, value 5, and gets the Butter pack. The third
            ' argument of each pack is GetAluminium applied to the second, except at index 3,
            ' where White and Black are passed directly.
            _priorityColorPacks = New DRATEREX.Tango.ColorPack() {
                New Tango.ColorPack(Colors.Aluminium_4, Colors.Aluminium_1, Colors.GetAluminium(Colors.Aluminium_1)),
                New Tango.ColorPack(Colors.Aluminium_4, Colors.Aluminium_1, Colors.GetAluminium(Colors.Aluminium_1)),
                New Tango.ColorPack(Colors.SkyBlue_2, Colors.SkyBlue_1, Colors.GetAluminium(Colors.SkyBlue_1)),
                New Tango.ColorPack(Colors.GetAluminium(Colors.Aluminium_1), Color.White, Color.Black),
                New Tango.ColorPack(Colors.Chameleon_2, Colors.Chameleon_1, Colors.GetAluminium(Colors.Chameleon_1)),
                New Tango.ColorPack(Colors.Butter_2, Colors.Butter_1, Colors.GetAluminium(Colors.Butter_1)),
                New Tango.ColorPack(Colors.Orange_2, Colors.Orange_1, Colors.GetAluminium(Colors.Orange_1)),
                New Tango.ColorPack(Colors.ScarletRed_2, Colors.ScarletRed_1, Colors.GetAluminium(Colors.ScarletRed_1)),
                New Tango.ColorPack(Colors.ScarletRed_2, Colors.ScarletRed_1, Colors.GetAluminium(Colors.ScarletRed_1))
                }
        End If
        ' The enum value is used as the array index, from 0 for None to 8 for Fatal. Any value
        ' outside 0 to 8 throws IndexOutOfRangeException.
        Return _priorityColorPacks(priority)
    End Function
    ''' <summary>
    ''' Goes through GetColorPack, so calling this first also builds the table.
    ''' </summary>
    Public Shared Function GetColor(ByVal priority As PriorityLevel) As Color
        Return GetColorPack(priority).Background
    End Function
    ''' <summary>
    ''' Builds a new queue on each call, so a caller can dequeue from it without affecting others.
    ''' </summary>
    Public Shared Function GetPot(ByVal brightness As Brightness) As Queue(Of Color)
        Dim pot As Queue(Of Color) = New Queue(Of Color)
        ' Each brightness enqueues eight colours in the same family order, and dequeuing returns
        ' them in that order. A Brightness value cast from an integer outside the three cases
        ' returns an empty queue.
        Select Case brightness
            Case DRATEREX.Tango.Brightness.Light
                pot.Enqueue(Colors.SkyBlue_1)
                pot.Enqueue(Colors.Chameleon_1)
                pot.Enqueue(Colors.ScarletRed_1)
                pot.Enqueue(Colors.Plum_1)
                pot.Enqueue(Colors.Orange_1)
                pot.Enqueue(Colors.Butter_1)
                pot.Enqueue(Colors.Chocolate_1)
                pot.Enqueue(Colors.Aluminium_1)
            Case DRATEREX.Tango.Brightness.Medium
                pot.Enqueue(Colors.SkyBlue_2)
                pot.Enqueue(Colors.Chameleon_2)
                pot.Enqueue(Colors.ScarletRed_2)
                pot.Enqueue(Colors.Plum_2)
                pot.Enqueue(Colors.Orange_2)
                pot.Enqueue(Colors.Butter_2)
                pot.Enqueue(Colors.Chocolate_2)
                pot.Enqueue(Colors.Aluminium_2)
            Case DRATEREX.Tango.Brightness.Dark
                pot.Enqueue(Colors.SkyBlue_3)
                pot.Enqueue(Colors.Chameleon_3)
                pot.Enqueue(Colors.ScarletRed_3)
                pot.Enqueue(Colors.Plum_3)
                pot.Enqueue(Colors.Orange_3)
                pot.Enqueue(Colors.Butter_3)
                pot.Enqueue(Colors.Chocolate_3)
                pot.Enqueue(Colors.Aluminium_3)
        End Select
        Return pot
    End Function
End Class
End Namespace
