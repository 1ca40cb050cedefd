Imports System.Runtime.CompilerServices
Imports MySql.Data.MySqlClient

Namespace Extensions
    Public Module MySqlParameterExtensions
        <Extension>
        Public Sub AddWithValue(list As List(Of MySqlParameter), name As String, type As MySqlDbType, value As Object)
            ' The parameter gets the given type rather than one inferred from value, and value is
            ' set on it unchanged.
            list.Add(New MySqlParameter(name, type) With {.Value = value})
        End Sub
    End Module
End Namespace
