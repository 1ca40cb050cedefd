''' <summary>
''' Exception for ODBC connection failures; each constructor passes its arguments unchanged to
''' Exception.
''' </summary>
Public Class OdbcConnectionException
    Inherits Exception

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(message As String, inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class
