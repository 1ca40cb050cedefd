Imports MySql.Data.MySqlClient

Namespace Query

    ''' <summary>
    ''' MySql.Data's MySqlHelper under the name the program calls it by: each call opens its own
    ''' connection from the connection string.
    ''' </summary>
    Public NotInheritable Class SqlHelper
        Private Sub New()
        End Sub

        ''' <summary>The reader closes its connection when it is disposed.</summary>
        Public Shared Function ExecuteReader(ConnectionString As String, CommandText As String, ParamArray Parameters() As MySqlParameter) As MySqlDataReader
            Return MySqlHelper.ExecuteReader(ConnectionString, CommandText, Parameters)
        End Function

        Public Shared Function ExecuteNonQuery(ConnectionString As String, CommandText As String, ParamArray Parameters() As MySqlParameter) As Integer
            Return MySqlHelper.ExecuteNonQuery(ConnectionString, CommandText, Parameters)
        End Function

        Public Shared Function ExecuteScalar(ConnectionString As String, CommandText As String, ParamArray Parameters() As MySqlParameter) As Object
            Return MySqlHelper.ExecuteScalar(ConnectionString, CommandText, Parameters)
        End Function
    End Class

End Namespace
