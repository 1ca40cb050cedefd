''' <summary>
''' Exception that carries a MySQL error code as a string along with the message. ErrorCode stays
''' empty unless one of the two constructors that take a code is used.
''' </summary>
Public Class MySqlSignalException
    Inherits System.Exception

    ''' <summary>
    ''' MySQL Errorcode aus "SHOW ERRORS;"-->column ERRORcode
    ''' </summary>
    ''' <returns></returns>
    Public Property ErrorCode As String = String.Empty

    Public Sub New()
    End Sub
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(ByVal message As String, ByVal errorcode As String)
        MyBase.New(message)
        Me.ErrorCode = errorcode
    End Sub

    Public Sub New(ByVal message As String, ByVal errorcode As String, ByVal inner As Exception)
        MyBase.New(message, inner)
        Me.ErrorCode = errorcode
    End Sub

End Class
