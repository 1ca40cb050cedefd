''' <summary>
''' Continue and OK are separate members; an unset variable is Continue.
''' </summary>
Public Enum MessageDefaultButton
    [Continue] 'OK / Fortfahren / Weiter
    Cancel
    Yes
    No
    OK
    ' Positions as callers count them, first = leftmost: Ja/Weiter, then Nein/Abbrechen, then Abbrechen.
    Button1 = Yes
    Button2 = No
    Button_2 = No
    Button3 = Cancel
    [Default] = [Continue]
End Enum
