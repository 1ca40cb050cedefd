' Returns the SQL text after the "<odbc_header_end>" marker, or the text unchanged when the marker
' is absent.
Namespace Database
    Public Module DbContextAll
        Private Const OdbcHeaderEnd = "<odbc_header_end>"
        Public Function TrimUnnamedParams(sqlCmd As String) As String
            Dim idx = sqlCmd.IndexOf(OdbcHeaderEnd)
            If idx > -1 Then Return sqlCmd.Substring(idx + OdbcHeaderEnd.Length)
            Return sqlCmd
        End Function
    End Module

End Namespace
