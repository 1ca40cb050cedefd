' Helpers that build MySQL parameters and check whether the database can be reached with the
' connection string from ConnectionString.
Imports MySql.Data.MySqlClient
Imports Base.Database45.ConnectionString

Namespace Database45
<HideModuleName()>
Public Module Database45

    Public Function AddMySqlParamWithValue(cmd As MySqlCommand, ParameterName As String, DBtype As MySqlDbType, Value As Object) As MySqlParameter
        Dim p As New MySqlParameter(ParameterName, DBtype)
        p.Value = Value
        cmd.Parameters.Add(p)
        Return p
    End Function

    ''' <summary>
    ''' Returns the parameter without attaching it to a command, so callers can collect several into
    ''' an array for MySqlHelper.
    ''' </summary>
    Public Function AddMySqlParamWithValue(ParameterName As String, DBtype As MySqlDbType, Value As Object) As MySqlParameter
        Dim p As New MySqlParameter(ParameterName, DBtype)
        p.Value = Value
        Return p
    End Function

    Public Function TestConnection() As Boolean
        Try
            MySqlHelper.ExecuteNonQuery(ConnectionString.ConnectionString.ToString, "SELECT 1;")
            Return True
        Catch ex As Exception
            ' Any failure, whether network, login or SQL, gives False, and the exception is
            ' discarded.
            Return False
        End Try
    End Function

End Module
End Namespace
