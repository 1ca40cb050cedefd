Namespace Database
    Public Class DBCommand
        Implements IDisposable

        Public Property ODBCCom As Data.Odbc.OdbcCommand
        Public Property NETCom As MySql.Data.MySqlClient.MySqlCommand

        ''' <summary>
        ''' Cleaned text kept before RemoveUndefinedVars runs, so
        ''' ReplaceUndefinedVarsWithDefinedVars can bring back the statements that contain '?'
        ''' placeholders.
        ''' </summary>
        Private Orig_SqlCommandText As String

#Region "Properties"

        Public ReadOnly Property DriverType As DriverTypes
        ''' <summary>
        ''' The default comes from DBActions.CmdTimeout and is copied onto the driver command by the
        ''' With blocks in the constructor.
        ''' </summary>
        Private prv_CommandTimeOut As Integer = DBActions.CmdTimeout
        ''' <summary>
        ''' The setter stores the value and then pushes it onto the active command, so it needs the
        ''' command object that the constructor creates.
        ''' </summary>
        Public Property CommandTimeOut As Integer
            Set(value As Integer)
                prv_CommandTimeOut = value
                Select Case DriverType
                    Case DriverTypes.ODBC : ODBCCom.CommandTimeout = CommandTimeOut
                    Case DriverTypes.AdoNET : NETCom.CommandTimeout = CommandTimeOut
                End Select
            End Set
            Get
                Return prv_CommandTimeOut
            End Get
        End Property

        ''' <summary>
        ''' Returned as Object, so callers must cast it to OdbcCommand or MySqlCommand to match
        ''' DriverType.
        ''' </summary>
        Public ReadOnly Property Command As Object
            Get
                Select Case DriverType
                    Case DriverTypes.ODBC : Return ODBCCom
                    Case DriverTypes.AdoNET : Return NETCom
                    Case Else
                        Throw New MySqlDriverTypeException()
                End Select
            End Get
        End Property

#End Region

#Region "Constructor"

        ''' <summary>
        ''' With a Nothing connection the constructor returns at once, leaving both commands Nothing
        ''' and DriverType at its default.
        ''' </summary>
        Public Sub New(SqlCommandText As String, Connection As DBConnection)
            If Connection Is Nothing Then Exit Sub
            DriverType = Connection.DriverType
            ' TrimUnnamedParams runs before comment stripping. The marker search therefore sees
            ' the raw text, and the ODBC path keeps the header.
            If DriverType = DriverTypes.AdoNET Then SqlCommandText = TrimUnnamedParams(SqlCommandText)
            SqlCommandText = RemoveSQLCommentsAndTrailingSemicolons(SqlCommandText)
            Orig_SqlCommandText = SqlCommandText
            Select Case DriverType
                Case DriverTypes.ODBC : ODBCCom = New Data.Odbc.OdbcCommand(SqlCommandText, Connection.ODBCCon) With {
                    .CommandTimeout = CommandTimeOut}
                ' Only the AdoNET command gets the filtered text. For example, "SELECT 1;SELECT ?"
                ' becomes "SELECT 1;". If every statement has a '?', the text is empty.
                Case DriverTypes.AdoNET : NETCom = New MySql.Data.MySqlClient.MySqlCommand(RemoveUndefinedVars(SqlCommandText), Connection.NETCon) With {.CommandTimeout = CommandTimeOut}
                Case Else
                    Throw New MySqlDriverTypeException()
            End Select
        End Sub

#End Region

#Region "Methods"

        Public Function ExecuteScalar() As Object
            Select Case DriverType
                Case DriverTypes.ODBC : Return ODBCCom.ExecuteScalar()
                Case DriverTypes.AdoNET : Return NETCom.ExecuteScalar()
                Case Else
                    Throw New MySqlDriverTypeException()
            End Select
        End Function

        ''' <summary>
        ''' This and the ExecNonQueryAsync and ExecScalarAsync overloads pass Me to DBActions, whose
        ''' Boolean they return; the ByRef result is filled there.
        ''' </summary>
        Public Function ExecReaderAsync(ByRef dt As DataTable, MethodeName As String) As Boolean
            Return DBActions.ExecReaderAsync(Me, dt, MethodeName)
        End Function
        Public Function ExecNonQueryAsync(MethodeName As String) As Boolean
            Return DBActions.ExecNonQueryAsync(Me, MethodeName)
        End Function
        Public Function ExecScalarAsync(ByRef iReturn As Integer, MethodeName As String) As Boolean
            Return DBActions.ExecScalarAsync(Me, iReturn, MethodeName)
        End Function
        Public Function ExecScalarAsync(ByRef bReturn As Boolean, MethodeName As String) As Boolean
            Return DBActions.ExecScalarAsync(Me, bReturn, MethodeName)
        End Function
        Public Function ExecScalarAsync(ByRef strReturn As String, MethodeName As String) As Boolean
            Return DBActions.ExecScalarAsync(Me, strReturn, MethodeName)
        End Function

        ''' <summary>
        ''' Splits on every ';' and keeps only the pieces without a '?', re-adding ';' after each
        ''' kept piece. If anything throws, the input comes back unchanged.
        ''' </summary>
        Private Function RemoveUndefinedVars(SqlCommandText As String) As String
            Try
                Dim lstAllCommands As String() = SqlCommandText.Trim.Split(";"c)
                Dim lstAllValidCommands As String = String.Empty
                'Exclude commands which contain undefined variables
                For Each cmd In lstAllCommands
                    If cmd.IndexOf("?"c) = -1 Then lstAllValidCommands += cmd & ";"
                Next
                Return lstAllValidCommands
            Catch ex As Exception
                Return SqlCommandText
            End Try
        End Function

        Private Function RemoveSQLCommentsAndTrailingSemicolons(SqlCommandText As String) As String
            'Alle SQL-Kommentare entfernen
            While SqlCommandText.Contains("/*")
                Dim i As Integer = SqlCommandText.IndexOf("/*")
                Dim q As Integer = SqlCommandText.IndexOf("*/") - i + 2
                SqlCommandText = SqlCommandText.Remove(i, q)
            End While
            RemoveSQLCommentsAndTrailingSemicolons = String.Empty
            ' Splits only on Environment.NewLine and drops lines that start with '#' after
            ' trimming. Every kept line is trimmed and prefixed with a NewLine, so a non-empty
            ' result starts with a line break.
            For Each line As String In Split(SqlCommandText.Trim, Environment.NewLine)
                If Not line.Trim.StartsWith("#") AndAlso line.Length > 0 Then RemoveSQLCommentsAndTrailingSemicolons &= Environment.NewLine & line.Trim
            Next
            ' Only trailing spaces and semicolons are cut, so a statement ending in a newline
            ' keeps its last ';'.
            RemoveSQLCommentsAndTrailingSemicolons = RemoveSQLCommentsAndTrailingSemicolons.TrimEnd(" "c, ";"c)
        End Function

        ''' <summary>
        ''' Starts again from Orig_SqlCommandText, which still holds the '?' statements. For ODBC
        ''' nothing changes, because that driver binds '?' by position.
        ''' </summary>
        Public Sub ReplaceUndefinedVarsWithDefinedVars()
            'AdoNET replaces parameters with their value in commands where Parameters.Add(...) was used
            Dim sqlCmd = Orig_SqlCommandText
            Select Case DriverType
                Case DriverTypes.ODBC
                Case DriverTypes.AdoNET
                    sqlCmd = RemoveSQLCommentsAndTrailingSemicolons(sqlCmd)
                    ' Each parameter replaces the first '?' still left, so placeholders are
                    ' matched in the order parameters were added. "SET a=? WHERE id=?" with "a"
                    ' then "id" becomes "SET a=@a WHERE id=@id". With more parameters than '?',
                    ' IndexOf returns -1 and Remove throws.
                    For Each mySqlParameter As MySql.Data.MySqlClient.MySqlParameter In NETCom.Parameters
                        Dim iStart = sqlCmd.IndexOf("?")
                        sqlCmd = sqlCmd.Remove(iStart, 1).Insert(iStart, "@" + mySqlParameter.ParameterName)
                    Next
                    NETCom.CommandText = sqlCmd
            End Select
        End Sub

        ''' <summary>
        ''' Does nothing when the command is Nothing or the driver is neither ODBC nor AdoNET.
        ''' ColumnType returns a number, and each branch casts it to that driver's enum.
        ''' </summary>
        Public Sub AddParameter(ColumnName As String, ColType As DBDataType, ColValue As Object)
            Select Case DriverType
                Case DriverTypes.ODBC : If ODBCCom IsNot Nothing Then ODBCCom.Parameters.Add(ColumnName, CType(ColumnType(ColType), Data.Odbc.OdbcType)).Value = ColValue
                Case DriverTypes.AdoNET : If NETCom IsNot Nothing Then NETCom.Parameters.Add(ColumnName, CType(ColumnType(ColType), MySql.Data.MySqlClient.MySqlDbType)).Value = ColValue
            End Select
        End Sub

        ''' <summary>
        ''' ColumnName must match the name passed to AddParameter, since both lookups go through the
        ''' driver's collection by name.
        ''' </summary>
        Public Sub SetParameter(ColumnName As String, ColValue As Object)
            Select Case DriverType
                Case DriverTypes.ODBC : ODBCCom.Parameters.Item(ColumnName).Value = ColValue
                Case DriverTypes.AdoNET : NETCom.Parameters.Item(ColumnName).Value = ColValue
                Case Else
                    Throw New MySqlDriverTypeException()
            End Select
        End Sub

        Public Function GetParameter(ColumnName As String) As Object
            Select Case DriverType
                Case DriverTypes.ODBC : Return ODBCCom.Parameters(ColumnName).Value
                Case DriverTypes.AdoNET : Return NETCom.Parameters(ColumnName).Value
                Case Else
                    Throw New MySqlDriverTypeException()
            End Select
        End Function

#Region "Helpers"

        ''' <summary>
        ''' Returns the numeric value of the matching OdbcType or MySqlDbType member, which the
        ''' caller casts back. These numbers must keep matching those enums. ODBC has no timestamp
        ''' type for MySQL TIMESTAMP columns (its Timestamp is binary), so TimeStamp goes as DateTime.
        ''' </summary>
        Private Function ColumnType(i As DBDataType) As Integer
            Select Case DriverType
                Case DriverTypes.ODBC
                    Select Case i
                        Case DBDataType.BigInt : Return 1
                        Case DBDataType.Binary : Return 2
                        Case DBDataType.Bit : Return 3
                        Case DBDataType.Char : Return 4
                        Case DBDataType.DateTime : Return 5
                        Case DBDataType.Decimal : Return 6
                        Case DBDataType.Double : Return 8
                        Case DBDataType.Int : Return 10
                        Case DBDataType.Text : Return 18
                        Case DBDataType.VarChar : Return 22
                        Case DBDataType.NVarChar : Return 13
                        Case DBDataType.Date : Return 23
                        Case DBDataType.Time : Return 24
                        Case DBDataType.TimeStamp : Return 5
                        Case Else : Throw New Exception(String.Format("{0} not in Enumeration {1}", i.ToString, DriverType.GetType.ToString))
                    End Select
                Case DriverTypes.AdoNET
                    Select Case i
                        Case DBDataType.BigInt : Return 8
                        Case DBDataType.Binary : Return 252
                        Case DBDataType.Bit : Return 16
                        Case DBDataType.Char : Return 253
                        Case DBDataType.DateTime : Return 12
                        Case DBDataType.Decimal : Return 0
                        Case DBDataType.Double : Return 5
                        Case DBDataType.Int : Return 3
                        Case DBDataType.Text : Return 752
                        Case DBDataType.VarChar : Return 253
                        Case DBDataType.NVarChar : Return 15
                        Case DBDataType.Date : Return 10
                        Case DBDataType.Time : Return 11
                        Case DBDataType.TimeStamp : Return 7
                        Case Else : Throw New Exception(String.Format("{0} not in Enumeration {1}", i.ToString, DriverType.GetType.ToString))
                    End Select
                Case Else
                    Throw New MySqlDriverTypeException()
            End Select
        End Function

#End Region

#End Region

#Region "IDisposable Support"
        Private disposedValue As Boolean ' Dient zur Erkennung redundanter Aufrufe.

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not disposedValue Then
                If disposing Then
                    Select Case DriverType
                        Case DriverTypes.ODBC : ODBCCom?.Dispose()
                        Case DriverTypes.AdoNET : NETCom?.Dispose()
                    End Select
                End If
            End If
            disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

End Namespace
