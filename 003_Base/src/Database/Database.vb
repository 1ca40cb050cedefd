Imports Base.ServerMaintenance

Namespace Database
    ''' <remarks>
    ''' Microsoft recommends using ODBC because their OleDB driver has less 1:1 parity with ODBC isn't supplied with Windows
    ''' and can cause inconsistency in the connection pool (see <see href="http://msdn.microsoft.com/en-us/data/oledb.aspx"/>)
    ''' </remarks>
    Public Module Database
        'Variable zur Driver- oder Connector-Auswahl
        Public DriverType As DriverTypes

        ''' <summary>
        ''' Declared WithEvents, so Handles clauses can bind to Reconnected and StatementExecuting.
        ''' </summary>
        Public WithEvents Connection As DBConnection

        ''' <summary>
        ''' Uses the module's DriverType as it is at call time.
        ''' </summary>
        Public Function CreateNewConnection() As DBConnection
            Return New DBConnection(DriverType)
        End Function
        ''' <summary>
        ''' Read both when the native connection string is built and by DBConnection.State.
        ''' </summary>
        Public UsePooling As Boolean = True
        Public OdbcDriverLoaded As Boolean = False
        Public ReadOnly Property DriverLoaded As Boolean
            Get
                ' The native connector needs no ODBC driver, so it always counts as loaded.
                Return OdbcDriverLoaded OrElse DriverType = DriverTypes.AdoNET
            End Get
        End Property
        Public Function CompanyID() As Integer
            Return ConnStr.CompanyID
        End Function
        ''' <summary>
        ''' Always uses the native connector, whatever DriverType is; the caller owns the open
        ''' connection and must dispose it.
        ''' </summary>
        Public Async Function CreateAndOpenNewConnectionAsync() As Threading.Tasks.Task(Of MySql.Data.MySqlClient.MySqlConnection)
            Dim cnString = ConnStr.ConnectionString(DriverTypes.AdoNET)
            Dim con = New MySql.Data.MySqlClient.MySqlConnection(cnString)
            Await con.OpenAsync()
            Return con
        End Function

    End Module

End Namespace
