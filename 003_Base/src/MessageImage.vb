''' <summary>
''' Icon choice; an unset variable holds zero, which is Info.
''' </summary>
Public Enum MessageImage
    Info
    Exclamation
    Question
    Critical
    Security
    UnderConstruction
End Enum
