Namespace Tango
''' <summary>Describes the brightness of a tango color.</summary>
Public Enum Brightness
    ''' <summary>
    ''' The lightest shade of a color.
    ''' </summary>
    Light
    ''' <summary>
    ''' The medium shade of a color.
    ''' </summary>
    Medium
    ''' <summary>
    ''' The dark shade of a color.
    ''' </summary>
    Dark
End Enum
End Namespace
