' Rounding modes, each labelled with a German Description for display.
Imports System.ComponentModel

Namespace Extensions
Public Enum RoundType
    <Description("nicht runden")> None
    <Description("kaufmännisch runden")> Business
    <Description("aufrunden")> Up
    <Description("abrunden")> Down
    ''' <summary>
    ''' These aliases share values with Up and Business, so they compare equal.
    ''' </summary>
    AlwaysUp = Up
    Normal = Business
End Enum
End Namespace
