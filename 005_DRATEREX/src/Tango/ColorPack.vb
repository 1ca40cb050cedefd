Namespace Tango
''' <summary>A border, background and foreground colour that belong together, as GetColorPack hands them out per PriorityLevel.</summary>
Public Class ColorPack
    Public ReadOnly Property Border As Color
    Public ReadOnly Property Background As Color
    Public ReadOnly Property Foreground As Color

    Public Sub New(border As Color, background As Color, foreground As Color)
        Me.Border = border
        Me.Background = background
        Me.Foreground = foreground
    End Sub
End Class
End Namespace
