Imports Base.Extensions
Namespace Database.ConnStr
    ''' <summary>
    ''' Connection settings. The public variables start at the defaults, and the *Changed functions
    ''' compare them with those defaults.
    ''' </summary>
    Public Module ConnStr
#Region "Read only StandardVariables"
        Private Const std_CompanyID = 0
        Private Const std_Backend As String = "MySQL"
        Private Const std_Host As String = "mysql.server.example"
        Private Const std_Port As Integer = 3306
        Private Const std_DB As String = "chronos"
        Private Const std_User As String = "ENCRYPTED_DB_USER_PLACEHOLDER"
        Private Const std_Pwd As String = "ENCRYPTED_DB_PASSWORD_PLACEHOLDER"
        Private Const std_Options As Integer = 69224488
        Private Const std_SSLMode = SSLModes.Preferred
        Private Const std_CharSet = "utf8"
#End Region

#Region "Variables"
        Public CompanyID As Integer = std_CompanyID
        Public Backend As String = std_Backend
        Public Host As String = std_Host
        Public Port As Integer = std_Port
        Public DB As String = std_DB
        ''' <summary>
        ''' User and Pwd are the stored constants run through Crypt(True, False) when the module is
        ''' first used.
        ''' </summary>
        Public User As String = std_User.Crypt(True, False)
        Public Pwd As String = std_Pwd.Crypt(True, False)
        Public Options As Integer = std_Options
        Public SSLMode As SSLModes = std_SSLMode
        Public CharSet As String = std_CharSet
#End Region

#Region "ODBC Flags"
        ''' <summary>
        ''' Each value is a single bit, so options combine with Or and the sum goes into OPTION.
        ''' Example: FOUND_ROWS Or AUTO_RECONNECT = 2 + 4194304 = 4194306.
        ''' </summary>
        <Flags>
        Public Enum ODBCOptionFlags
            FIELD_LENGTH = 1             'Return the 'real' field length (Borland)
            FOUND_ROWS = 2               'Return Found rows ... is most cases
            DEBUG = 4                    'Add debug info when debug library is used
            BIG_PACKETS = 8              'No longer used
            NO_PROMPT = 16               '(odbc_config_dsn only) - No longer used
            DYNAMIC_CURSOR = 32          'Force dynamic cursor which changes with the datas in the datas source
            NO_SCHEMA = 64               'Ignore use of database name 'DatabaseName.TableName' (Enter table name as TableName)
            NO_DEFAULT_CURSOR = 128      'Force NoCursor (forward Only)
            NO_LOCALE = 256              'Ignore Locale (not currently used)
            PAD_SPACE = 512              'All ending spaces in returned buffers will be padded to length of Column
            FULL_COLUMN_NAMES = 1024     'SqlColumns returns all columns, not only the first inserting Tablename
            COMPRESSED_PROTO = 2048      'Use Server Compression
            IGNORE_SPACE = 4096          'Function names can have spaces after the name (before '(').
            NAMED_PIPE = 8192            'Connect with named pipes to \\.\pipe\mysql
            NO_BIGINT = 16384            'Change BIGINT to int (for MS-ACCESS)
            NO_CATALOG = 32768           'Ignore the use of catalog.owner.table (for MS Access/VB)
            USE_MYCNF = 65536            'Read parameters from [client] and [odbc] sections of my.cnf
            SAFE = 131072                'Add some extra safety checks
            NO_TRANSACTIONS = 262144     'Disable transaction (autocommit ON)
            LOG_QUERY = 524288           'Force a simple flushed log of the last query (Mostly for MyODBC developers)
            NO_CACHE = 1048576           'Disable use of 'SqlExtendedFetch' (Forward for backward compatibility
            FORWARD_CURSOR = 2097152     'Force forward cursor when dynamic or scrollable cursor are used
            AUTO_RECONNECT = 4194304     'Auto reconnect broken connections
            AUTO_IS_NULL = 8388608       'Enable naughty ODBC hack to Ref: https://support.microsoft.com/en-us/kb/263010
            ZERO_DATE_TO_MIN = 16777216  'Convert zero date to a minimum data ('0000-00-00' -> '0001-01-01')
            MIN_DATE_TO_ZERO = 33554432  'Experimental: Convert minimum dates to zero date
            MULTI_STATEMENTS = 67108864  'Allow multiple statement separated by ';'
        End Enum
#End Region

#Region "Connection String"
#Region "ODBC"
        ''' <summary>
        ''' The driver name is the Description of the selected DriverType, placed in braces, so it
        ''' must match an installed ODBC driver. Values are concatenated without quoting and must
        ''' not contain ';'.
        ''' </summary>
        Private Function ODBCConnectionString() As String
            ODBCConnectionString = "DRIVER={" & Database.DriverType.GetEnumDescription & "}"
            ODBCConnectionString &= ";SERVER=" & Host
            ODBCConnectionString &= ";PORT=" & Port.ToString
            ODBCConnectionString &= ";DATABASE=" & DB
            ODBCConnectionString &= ";USER=" & User
            ODBCConnectionString &= ";PASSWORD=" & Pwd
            ODBCConnectionString &= ";OPTION=" & Options.ToString
        End Function
#End Region

#Region "NET"
        Private Function NETConnectionString() As String
            NETConnectionString = String.Empty
            NETConnectionString &= ";SERVER=" & Host
            NETConnectionString &= ";PORT=" & Port.ToString
            NETConnectionString &= ";DATABASE=" & DB
            NETConnectionString &= ";USER=" & User
            NETConnectionString &= ";PASSWORD=" & Pwd
            ' Lets '@name' user variables appear in SQL without the connector treating them as
            ' missing parameters.
            NETConnectionString &= ";AllowUserVariables=True"
            ' Uses the enum member name, so SSLModes names must stay valid SslMode values for the
            ' connector.
            NETConnectionString &= ";SslMode=" & SSLMode.ToString
            ' CharSet is left out when empty, leaving the connector's default.
            If Not CharSet = String.Empty Then NETConnectionString &= ";CharSet=" & CharSet
            If Not UsePooling Then NETConnectionString &= ";Pooling=False"
            NETConnectionString &= ";CacheServerProperties=True"
            ' Applied whether or not pooling is on.
            NETConnectionString &= ";MaximumPoolsize=10"
        End Function
#End Region

        '''<summary>
        '''Dieser Enum ist die Unterstuetzung für den Fall von Fehlern bei der Verschlüsselung.
        '''</summary>
        Public Enum SSLModes
            ''' <summary>
            ''' The descriptions are display text only; the member name is what reaches the
            ''' connection string.
            ''' </summary>
            <ComponentModel.Description("nicht verschlüsseln")> None
            <ComponentModel.Description("verschlüsseln, wenn möglich")> Preferred
            <ComponentModel.Description("verschlüsseln erzwingen")> Required
        End Enum
#Region "ConnectionString"

        ''' <summary>
        ''' Generiert einen ConnectionString passend zum eingestellten DriverType
        ''' </summary>
        ''' <returns><see cref="System.String"/> - ConnectionString</returns>
        ''' <exception cref="MySqlDriverTypeException">Wenn der DriverType nicht valide ist wird die Exception geworfen</exception>
        Public Function ConnectionString() As String
            ' Uses the globally selected DriverType.
            Return ConnectionString(DriverType)
        End Function

        ''' <summary>
        ''' Generiert einen ConnectionString passend zum Driver.
        ''' </summary>
        ''' <param name="driver">Für welchen Driver soll der ConnectionString generiert werden.</param>
        ''' <returns><see cref="System.String"/> - Passender ConnectionString zum Driver.</returns>
        ''' <exception cref="MySqlDriverTypeException">Wirft eine Exception wenn der Driver nicht valide ist.</exception>
        Public Function ConnectionString(driver As DriverTypes) As String
            Select Case driver
                Case DriverTypes.ODBC : Return ODBCConnectionString()
                Case DriverTypes.AdoNET : Return NETConnectionString()
                Case Else
                    Throw New MySqlDriverTypeException("ConnectionString kann nicht erzeugt werden.")
            End Select
        End Function

#End Region

#End Region

#Region "Changes"
        Public Function CompanyIDChanged() As Boolean
            Return CompanyID <> std_CompanyID
        End Function
        Public Function BackendChanged() As Boolean
            Return Not std_Backend = Backend
        End Function
        Public Function HostChanged() As Boolean
            Return Not std_Host = Host
        End Function
        Public Function PortChanged() As Boolean
            Return Not std_Port = Port
        End Function
        Public Function DBChanged() As Boolean
            Return Not std_DB = DB
        End Function
        Public Function UserChanged() As Boolean
            Return Not std_User = User
        End Function
        Public Function PwdChanged() As Boolean
            Return Not std_Pwd = Pwd
        End Function
        Public Function OptionsChanged() As Boolean
            Return Not std_Options = Options
        End Function
        Public Function SSLModeChanged() As Boolean
            Return Not std_SSLMode = SSLMode
        End Function
#End Region
    End Module
End Namespace
