''' <summary>
''' Button sets for a message box; OKCancel and AbortIgnore reuse ContinueCancel's value.
''' </summary>
Public Enum MessageButtons
    OkOnly
    ContinueCancel
    YesNo
    YesNoCancel
    OKCancel = ContinueCancel
    AbortIgnore = ContinueCancel
End Enum
