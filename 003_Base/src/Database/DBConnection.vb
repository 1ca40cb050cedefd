' Holds one MySQL connection for the driver fixed at construction, either an OdbcConnection or a
' MySqlConnection, built from the current ConnStr.ConnectionString. Open throws away the existing
' connection object and builds a new one, so ConnStr settings changed since construction are used.
' It then checks that ConnStr.Host can be reached and leaves the actual opening to
' DBActions.ReopenIfClosedAsync. The Friend Raise methods let other Database code fire the
' Reconnected and StatementExecuting events.
Imports Base.Database.ConnStr
Imports Base.ServerMaintenance

Namespace Database
    Public Class DBConnection

        Public Property ODBCCon As Data.Odbc.OdbcConnection
        Public Property NETCon As MySql.Data.MySqlClient.MySqlConnection

        Public Event Reconnected(sender As DBConnection)
        Public Event StatementExecuting(sender As DBConnection, MethodName As String)

#Region "Properties"

        Public ReadOnly Property DriverType As DriverTypes
        ''' <summary>
        ''' A value set here lasts only until the next Open, because CreateCon rebuilds the
        ''' connection from ConnStr.
        ''' </summary>
        Public Property ConnectionString As String
            Set(value As String)
                Select Case DriverType
                    Case DriverTypes.ODBC : ODBCCon.ConnectionString = value
                    Case DriverTypes.AdoNET : NETCon.ConnectionString = value
                    Case Else
                        Throw New MySqlDriverTypeException()
                End Select
            End Set
            Get
                Select Case DriverType
                    Case DriverTypes.ODBC : Return ODBCCon.ConnectionString
                    Case DriverTypes.AdoNET : Return NETCon.ConnectionString
                    Case Else
                        Return String.Empty
                End Select
            End Get
        End Property
        Public ReadOnly Property State As Data.ConnectionState
            Get
                Select Case DriverType
                    Case DriverTypes.ODBC : Return If(ODBCCon Is Nothing, Data.ConnectionState.Closed, ODBCCon.State)
                    ' While UsePooling is True, which is the module default, AdoNET always reports
                    ' Open whatever the real connection state is.
                    Case DriverTypes.AdoNET : Return If(UsePooling, Data.ConnectionState.Open, If(NETCon Is Nothing, Data.ConnectionState.Closed, NETCon.State))
                    Case Else
                        Throw New MySqlDriverTypeException
                End Select
            End Get
        End Property
        Public ReadOnly Property Con As Object
            Get
                Select Case DriverType
                    Case DriverTypes.ODBC : Return ODBCCon
                    Case DriverTypes.AdoNET : Return NETCon
                    Case Else
                        Throw New MySqlDriverTypeException()
                End Select
            End Get
        End Property

#End Region

#Region "CTOR"
        ''' <summary>
        ''' The connection object is created here but not opened; Open does that.
        ''' </summary>
        Public Sub New(Driver As DriverTypes)
            DriverType = Driver
            Select Case DriverType
                Case DriverTypes.ODBC : ODBCCon = New Data.Odbc.OdbcConnection(ConnStr.ConnectionString(DriverType))
                Case DriverTypes.AdoNET : NETCon = New MySql.Data.MySqlClient.MySqlConnection(ConnStr.ConnectionString(DriverType))
                Case Else
                    Throw New MySqlDriverTypeException
            End Select
        End Sub
#End Region

#Region "Methods"

        ''' <summary>
        ''' Con is set for every valid driver after construction, so this branch always closes and
        ''' disposes the old object. With pooling, State reports Open for AdoNET, so Close is always
        ''' called there.
        ''' </summary>
        Public Function Open(Optional Silent As Boolean = False) As Boolean
            If Con IsNot Nothing Then
                If State <> Data.ConnectionState.Closed Then Close()
                Dispose()
            End If
            CreateCon()
            ' Returns False without opening when the reachability check fails.
            If ConnectionCheck(Silent) Then Return DBActions.ReopenIfClosedAsync(Me, False)
            Return False
        End Function

        Friend Sub RaiseReconnected()
            RaiseEvent Reconnected(Me)
        End Sub

        Friend Sub RaiseExecuteStatement(MethodName As String)
            RaiseEvent StatementExecuting(Me, MethodName)
        End Sub

        Public Sub Close()
            Select Case DriverType
                Case DriverTypes.ODBC : ODBCCon.Close()
                Case DriverTypes.AdoNET : NETCon.Close()
                Case Else
                    Throw New MySqlDriverTypeException
            End Select
        End Sub

#Region "Helpers"

        Private Sub CreateCon()
            Select Case DriverType
                Case DriverTypes.ODBC : ODBCCon = New Data.Odbc.OdbcConnection(ConnStr.ConnectionString(DriverType))
                Case DriverTypes.AdoNET : NETCon = New MySql.Data.MySqlClient.MySqlConnection(ConnStr.ConnectionString(DriverType))
                Case Else
                    Throw New MySqlDriverTypeException
            End Select
        End Sub

        ''' <summary>
        ''' Not IDisposable; Open calls it just before CreateCon replaces the disposed object.
        ''' </summary>
        Private Sub Dispose()
            Select Case DriverType
                Case DriverTypes.ODBC : ODBCCon.Dispose()
                Case DriverTypes.AdoNET : NETCon.Dispose()
                Case Else : Throw New MySqlDriverTypeException()
            End Select
        End Sub

        ''' <summary>
        ''' Host is ConnStr.Host through the import. The internet check runs only after the host
        ''' ping fails, to choose which message to show. Both failures return False, and Silent
        ''' suppresses the messages.
        ''' </summary>
        Private Function ConnectionCheck(Optional Silent As Boolean = False) As Boolean
            If Not Web.Web.Ping(Host) Then
                If Not Web.Web.CheckInternetConnection() Then
                    If Not Silent Then ShowMessage.Information("Keine Internetverbindung. Bitte Zugang zum Netwerk/Internet überprüfen.", MessageImage.Exclamation)
                    Return False
                End If
                If Not Silent Then ShowMessage.Information("Der Server '" & Host & "' ist im Moment nicht erreichbar. Bitte probieren Sie es später erneut." & Environment.NewLine & Environment.NewLine & "Falls Sie diese Meldung nach der Erstinstallation erhalten, wird die Verbindung möglicherweise von einem anderen Programm blockiert. (zB Firewall oder Anti Virus)", MessageImage.Exclamation)
                Return False
            End If
            Return True
        End Function

#End Region

#End Region

    End Class

End Namespace
