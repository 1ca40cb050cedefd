''' <summary>
''' Contract exposing a user's integer Id plus the Nachname, Vorname and Nick strings.
''' </summary>
Public Interface IUser
    Property Id As Integer
    Property Nachname As String
    Property Vorname As String
    Property Nick As String
End Interface
