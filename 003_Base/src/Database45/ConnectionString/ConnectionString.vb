Imports System.ComponentModel
Imports Base.Extensions

Namespace Database45.ConnectionString
''' <summary>
''' Process-wide connection settings. Changing a field affects every later ToString call and
''' therefore every new connection.
''' </summary>
<HideModuleName()>
Public Module ConnectionString
#Region "Defaults:"
    Private Const Std_CompanyID As Integer = 0
    Private Const Std_Backend = "MySQL"
    ''' <summary>
    ''' An empty host means a server must be assigned before connecting.
    ''' </summary>
    Private Const Std_Host As String = ""
    ''' <summary>
    ''' 3306 is the standard MySQL port.
    ''' </summary>
    Private Const Std_Port As Integer = 3306
    Private Const Std_DB = "chronos"
    Private Const Std_User = "1FAE6143041315174F170E0319010B7F06B7B9"
    Private Const Std_Pwd = "0E94EE2C10525A1B5D0352B425"
    Private Const Std_SSLMode As SSLModes = SSLModes.Preferred
    Private Const Std_CharSet = "utf8"

#End Region


#Region "Properties:"
    Public CompanyID As Integer = Std_CompanyID
    Public Backend As String = Std_Backend
    Public Host As String = Std_Host
    Public Port As Integer = Std_Port
    Public DB As String = Std_DB
    ''' <summary>
    ''' User and Pwd are initialised from the constants through Crypt.
    ''' </summary>
    Public User As String = Std_User.Crypt(True, False)
    Public Pwd As String = Std_Pwd.Crypt(True, False)
    Public SSLMode As SSLModes = Std_SSLMode
    Public CharSet As String = Std_CharSet

    ''' <summary>
    ''' Pooling is on by default in the driver, so only False is written to the connection string.
    ''' </summary>
    Public UsePooling As Boolean = True
#End Region

#Region "OdbcFlags:"

    ''' <summary>
    ''' Bit flags, each a distinct power of two, combined with Or. For example, FOUND_ROWS Or
    ''' MULTI_STATEMENTS = 2 + 67108864 = 67108866.
    ''' </summary>
    <Flags()>
    Public Enum ODBCOptionFlags
        '''	<summary>
        '''	The client cannot handle that MySQL returns the true length of the field.The server will change a FLOAT to a field with length 12 with 5 decimals.
        '''	</summary>
        FIELD_LENGTH = 1
        '''	<summary>
        '''	Return matching rows instead of affected rows
        '''	</summary>
        FOUND_ROWS = 2
        '''	<summary>
        '''	Add debugging trace to log file
        '''	</summary>
        DEBUG = 4
        '''	<summary>
        '''	Allow big result sets
        '''	</summary>
        BIG_PACKETS = 8
        '''	<summary>
        '''	Do not prompt for missing information
        '''	</summary>
        NO_PROMPT = 16
        '''	<summary>
        '''	Allow dynamic cursors (Experimental)
        '''	</summary>
        DYNAMIC_CURSOR = 32
        '''	<summary>
        '''	Don't care if you select from a table with no indexes (Experimental, may be incompatible!)
        '''	</summary>
        NO_SCHEMA = 64
        '''	<summary>
        '''	Don't create a default cursor
        '''	</summary>
        NO_DEFAULT_CURSOR = 128
        '''	<summary>
        '''	Don't include thousands and decimals with reals
        '''	</summary>
        NO_LOCALE = 256
        '''	<summary>
        '''	Pad char() fields with space to maximum length.This is required with some Borland products and makes the MySQL ODBC driver behave more like other ODBC drivers.
        '''	</summary>
        PAD_SPACE = 512
        '''	<summary>
        '''	Return tablename.fieldname for all result fields.This can also be enabled in MyODBC by adding ';ENABLE_NAMED_PROPS=1' to the connection string.
        '''	</summary>
        FULL_COLUMN_NAMES = 1024
        '''	<summary>
        '''	Use compressed client/server protocol
        '''	</summary>
        COMPRESSED_PROTO = 2048
        '''	<summary>
        '''	Allow spaces after function names in query
        '''	</summary>
        IGNORE_SPACE = 4096
        '''	<summary>
        '''	Use named pipes to connect to a mySQL server on NT on port 3306. If you connect to 'localhost' or '.', the connection will be made using shared memory on port 3306. If the server doesn't support shared memory, then the 'Named Pipe' protocol will be used. If you have compiled the server with support for both protocols, then you can choose which one to use by starting the server with the '--enable-named_pipe' or '--enable-shared_memory' options.
        '''	</summary>
        NAMED_PIPE = 8192
        '''	<summary>
        '''	Return INTEGER columns as INT presentation (not BIGINT) and use INTEGER for SQL_C_DEFAULT conversions
        '''	</summary>
        NO_BIGINT = 16384
        '''	<summary>
        '''	Do not permit catalog.table.column notation (some MS Access versions get easily confused with this).
        '''	</summary>
        NO_CATALOG = 32768
        '''	<summary>
        '''	Read the [client] and client-odbc.cnf sections from the my.cnf files
        '''	</summary>
        USE_MYCNF = 65536
        '''	<summary>
        '''	Add some extra safety checks
        '''	</summary>
        SAFE = 131072
        '''	<summary>
        '''	Avoid setting "BEGIN/COMMIT/ROLLBACK".Note that as transactions are row based only (in 3.23), you don't need to use the above commands as every query is guaranteed to be atomic
        '''	</summary>
        NO_TRANSACTIONS = 262144
        '''	<summary>
        '''	Prompt application to ask what tables should be logged
        '''	</summary>
        LOG_QUERY = 524288
        '''	<summary>
        '''	Do not cache results locally in driver, forcing a query read from server for every SQLFetch call.This can be slow, and has the known side-effect of making positioned updates unstable; in some situations Microsoft Access may crash when applying modifications to a data item.
        '''	</summary>
        NO_CACHE = 1048576
        '''	<summary>
        '''	Force cursor to be 'forward-only' (Experimental)
        '''	</summary>
        FORWARD_CURSOR = 2097152
        '''	<summary>
        '''	Enable auto reconnect (used only from MyODBC version 3.51.13 and if compiled with MySQL 5.0.3 or newer, passed to mysql_options() C API function
        '''	</summary>
        AUTO_RECONNECT = 4194304
        '''	<summary>
        '''	Allows using the specific construction 'WHERE auto_increment_column IS NULL' to get the last inserted row's ID. Otherwise 'IS NULL' construction works like it does normally in MySQL.
        '''	</summary>
        AUTO_IS_NULL = 8388608
        '''	<summary>
        '''	Return SQL_TYPE_TIMESTAMP as DATE values to make MS Access happy
        '''	</summary>
        ZERO_DATE_TO_MIN = 16777216
        '''	<summary>
        '''	Available since MyODBC version 3.52.16; Corrects a bug introduced in MyODBC version 3.51.10.
        '''	</summary>
        MIN_DATE_TO_ZERO = 33554432
        '''	<summary>
        '''	Allow multiple statements to be executed in a single query.
        '''	</summary>
        MULTI_STATEMENTS = 67108864
    End Enum
#End Region

    ''' <summary>
    ''' The numeric order matters, because ToString sends SslMode only for values above None. The
    ''' Description texts are display labels.
    ''' </summary>
    Public Enum SSLModes
        <Description("nicht verschlüsseln")> None = 0
        <Description("verschlüsseln, wenn möglich")> Preferred = 1
        <Description("verschlüsseln erzwingen")> Required = 2
    End Enum

    ''' <summary>
    ''' Builds the MySql.Data connection string from the current fields on every call, so any change
    ''' applies to the next connection opened.
    ''' </summary>
    Public Function ToString() As String
        Dim sb As String = String.Empty
        sb = String.Empty
        sb += ";SERVER=" & Host
        sb += ";PORT=" & Port.ToString
        sb += ";DATABASE=" & DB
        sb += ";USER=" & User
        sb += ";PASSWORD=" & Pwd
        ' UsersSql sets @CompanyNr, which needs this setting. Without it, MySql.Data treats an
        ' undeclared @ name as a missing parameter.
        sb += ";AllowUserVariables=True"
        ' For None no SslMode key is written, and the driver's own default applies. Other values
        ' are sent by their enum names.
        If SSLMode > SSLModes.None Then sb += ";SslMode=" & SSLMode.ToString
        If CharSet <> String.Empty Then sb += ";CharSet=" & CharSet
        If UsePooling = False Then sb += ";Pooling=False"
        ' CacheServerProperties reuses server properties across pooled connections.
        sb += ";CacheServerProperties=True"
        ' Caps pooled connections for this connection string at 10. Further opens wait until one
        ' is free.
        sb += ";MaximumPoolsize=10"

        Return sb
    End Function

    ''' <summary>
    ''' Each Changed function returns True when its field differs from the matching Std_ constant.
    ''' </summary>
    Public Function CompanyIDChanged() As Boolean
        Return Not CompanyID = Std_CompanyID
    End Function
    Public Function BackendChanged() As Boolean
        Return Not Std_Backend = Backend
    End Function
    Public Function HostChanged() As Boolean
        Return Not Std_Host = Host
    End Function
    Public Function PortChanged() As Boolean
        Return Not Std_Port = Port
    End Function
    Public Function DBChanged() As Boolean
        Return Not Std_DB = DB
    End Function
    Public Function UserChanged() As Boolean
        Return Not Std_User = User
    End Function
    Public Function PwdChanged() As Boolean
        Return Not Std_Pwd = Pwd
    End Function
    ''' <summary>
    ''' Compares with the literal Preferred instead of Std_SSLMode, so both must change together.
    ''' </summary>
    Public Function SSLModeChanged() As Boolean
        Return Not (SSLModes.Preferred = SSLMode)
    End Function


End Module
End Namespace
