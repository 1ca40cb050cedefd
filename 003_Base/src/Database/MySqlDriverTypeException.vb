' Thrown for an unsupported driver type; both constructors put "Invalid MySql DriverType" at the
' start of the message.
Namespace Database
    Public Class MySqlDriverTypeException
        Inherits System.Exception

        Public Sub New()
            MyBase.New("Invalid MySql DriverType.")
        End Sub

        Public Sub New(Text As String)
            MyBase.New("Invalid MySql DriverType: " & Text)
        End Sub

    End Class

End Namespace
