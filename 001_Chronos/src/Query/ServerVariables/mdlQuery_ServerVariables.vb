' Reads values from the database server through single parameterised commands on the shared
' connection. GetValue looks up a server variable by the text of its enum member and returns the
' second column of the first row. Now asks the server for its clock, and CurrDate trims that to
' midnight.
Imports Base.Extensions

Namespace Query.ServerVariables
Module mdlQuery_ServerVariables

    Public Enum Variable_Name
        Ssl_cipher
    End Enum

    Public Function GetValue(VarName As Variable_Name) As String

        Dim dt As New DataTable
        dt.Columns.Add("Name", GetType(String))
        dt.Columns.Add("Value", GetType(String))

        Using cmd As New Base.Database.DBCommand(CSQLCmd.ServerVariables.GetValue, Base.Database.Database.Connection)
            ' The enum member's name is the lookup text, so Ssl_cipher is sent as "Ssl_cipher".
            cmd.AddParameter("variable_Name", Base.Database.DBDataType.String, VarName.ToString)
            cmd.ReplaceUndefinedVarsWithDefinedVars()

            Base.DBActions.ExecReaderAsync(cmd, dt, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Using

        If dt.HasRows() Then
            Return dt.Rows(0)(1).ToString()
        Else
            Return String.Empty
        End If
    End Function

#Region "NOW"

    Public Function Now() As Date
        ' If the scalar call never fills tmp, callers get Date.MinValue.
        Dim tmp As Date = Date.MinValue

        Using cmd As New Base.Database.DBCommand(CSQLCmd.ServerVariables.Now, Base.Database.Database.Connection)
            Base.DBActions.ExecScalarAsync(cmd, tmp, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Using

        Return tmp
    End Function

    Public Function CurrDate() As Date
        Return Now().Date
    End Function

#End Region

End Module
End Namespace
