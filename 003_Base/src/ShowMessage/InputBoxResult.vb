''' <summary>
''' What ShowMessage.Inputbox returns: the button the dialog was closed with and the text entered.
''' </summary>
Public Class InputBoxResult
    Public Property DialogResult As DialogResult
    Public Property Result As String
End Class
