''' <summary>
''' Icon kinds for a message box; the trailing aliases share values, so Warning and Attention both
''' equal Exclamation.
''' </summary>
Public Enum MessageImage
    Info
    Exclamation
    Question
    Critical
    Security
    UnderConstruction
    ''' <summary>No picture and no sound.</summary>
    None
    Information = Info
    Warning = Exclamation
    Attention = Exclamation
    [Error] = Critical
End Enum
