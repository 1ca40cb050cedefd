''' <summary>
''' Continue and OK are separate members; an unset variable is Continue.
''' </summary>
Public Enum MessageDefaultButton
    [Continue] 'OK / Fortfahren / Weiter
    Cancel
    Yes
    No
    OK
End Enum
