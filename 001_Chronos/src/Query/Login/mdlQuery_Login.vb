' Reads and updates login-related employee data in the MySQL database. Login data is fetched
' either by user name or by user token through one private GetLoginInfo. Password hashes are
' checked either by user name or by user id through one private CheckHashedPwd. In both cases the
' public overloads only fill the unused key with an empty string or 0. The remaining methods clear
' the Passwort column, record the last login, run the SetWrongPWDCount statement and save details
' of the client machine.
Imports Base_ModDB = Base.Database
Imports Base_DBActions = Base.DBActions
Imports Base_ModComputer = Base.Computer.Computer
Imports Base.Extensions
Imports Base.Database

Namespace Query.Login
    Friend Module mdlQuery_Login


        Private ReadOnly CheckHashedPwdSql As String = "

SET @UserId=?;
SET @Benutzername=?;
SET @hashedPwd=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

SELECT
    TRUE
FROM mitarbeiter m
JOIN firma f ON m.FirmaID=f.id
WHERE m.geloschen = 0
    AND
    (
        (m.Benutzername = @Benutzername AND @UserId=0)
        OR    
        (@Benutzername = '' AND m.Id=@UserId)
    )    
    AND m.PwdHash = @hashedPwd
;
"

        ''' <summary>
        ''' Empties the Passwort column of one employee row; nothing else in the row changes.
        ''' </summary>
        Private ReadOnly ClearOldPwdSql As String = "

SET @UserId=?;

###<odbc_header_end> #ConnectorNET ignores ODBC-header. ###

UPDATE mitarbeiter SET
    Passwort=''
WHERE id=@UserId
;
"


        ''' <summary>
        ''' Looks up login data by user name; the token slot is passed as an empty string.
        ''' </summary>
        Public Function GetLoginInfo(Benutzername As String, CompanyId As Integer) As LoginInfo
            Return GetLoginInfo(Benutzername, String.Empty, CompanyId)
        End Function

        ''' <summary>
        ''' Looks up login data by token. The argument order differs from the name overload so that
        ''' the two Integer/String signatures do not clash.
        ''' </summary>
        Public Function GetLoginInfo(CompanyId As Integer, UserToken As String) As LoginInfo
            Return GetLoginInfo(String.Empty, UserToken, CompanyId)
        End Function

        ''' <summary>
        ''' Runs the GetLoginInfo statement and maps only the first returned row into a LoginInfo;
        ''' any further rows are ignored. Integer flag columns become Booleans by testing for a
        ''' value above 0, so 2 counts as True just like 1. Without a row the method returns
        ''' Nothing, which callers must check for.
        ''' </summary>
        Private Function GetLoginInfo(Benutzername As String, UserToken As String, CompanyId As Integer) As LoginInfo

            Dim params As New List(Of MySql.Data.MySqlClient.MySqlParameter)
            params.AddWithValue("Benutzername", MySql.Data.MySqlClient.MySqlDbType.VarChar, Benutzername)
            params.AddWithValue("FirmaID", MySql.Data.MySqlClient.MySqlDbType.Int32, CompanyId)
            params.AddWithValue("UToken", MySql.Data.MySqlClient.MySqlDbType.VarChar, UserToken)

            Using reader As MySql.Data.MySqlClient.MySqlDataReader = SqlHelper.ExecuteReader(Base_ModDB.Database.Connection.ConnectionString, CSQLCmd.Login.GetLoginInfo, params.ToArray)
                If reader.Read Then

                    Return New LoginInfo With {.UserId = reader.GetInt32("UserID"),
                                               .Companyid = reader.GetInt32("FirmaID"),
                                               .Firmaname = reader.GetString("Firmaname"),
                                               .Benutzername = reader.GetString("Benutzername"),
                                               .Passwort = reader.GetString("Passwort"),
                                               .PwdSalt = reader.GetString("PwdSalt"),
                                               .Nachname = reader.GetString("Nachname"),
                                               .Vorname = reader.GetString("Vorname"),
                                               .IsLockedOut = reader.GetInt32("IsLockedOut") > 0,
                                               .IsGleitzeit = reader.GetInt32("IsGleitzeit") > 0,
                                               .FirmengruppeID = reader.GetInt32("FirmengruppeID"),
                                                .URL_AliquotOnCreate = reader.GetInt32("URL_AliquotOnCreate"),
                                               .IsAdmin = reader.GetInt32("IsAdmin") > 0,
                                               .IsAdminNow = reader.GetInt32("IsAdminNow") > 0,
                                               .IsSysAdmin = reader.GetInt32("IsSysAdmin") > 0,
                                               .ServerTimeStamp = reader.GetDateTime("ServerTimeStamp"),
                                               .FunktionID = reader.GetInt32("FunktionID"),
                                               .AllowFeeEdit = reader.GetInt32("AllowFeeEdit") > 0}
                End If
                Return Nothing
            End Using
        End Function

        ''' <summary>
        ''' Checks a hash for a login by name; userId 0 selects the name branch of the SQL.
        ''' </summary>
        Public Function CheckHashedPwd(benutzerName As String, hashedPwd As String) As Boolean

            Return CheckHashedPwd(0, benutzerName, hashedPwd)

        End Function

        ''' <summary>
        ''' Checks a hash for a known user id; the empty name selects the id branch of the SQL.
        ''' </summary>
        Public Function CheckHashedPwd(userId As Integer, hashedPwd As String) As Boolean

            Return CheckHashedPwd(userId, String.Empty, hashedPwd)

        End Function

        ''' <summary>
        ''' Binds the three values in the order of the SET lines of CheckHashedPwdSql and runs it as
        ''' a scalar query. intRes starts at 0, and the result is True only if ExecScalarAsync
        ''' leaves a value above 0 in it; MySQL's TRUE is 1.
        ''' </summary>
        Private Function CheckHashedPwd(userId As Integer, benutzerName As String, hashedPwd As String) As Boolean

            Dim intRes As Integer

            Using dbc As New DBCommand(CheckHashedPwdSql, Base_ModDB.Database.Connection)

                dbc.AddParameter("@userId", DBDataType.Int32, userId)
                dbc.AddParameter("@Benutzername", DBDataType.String, benutzerName)
                dbc.AddParameter("@hashedPwd", DBDataType.String, hashedPwd)

                Base_DBActions.ExecScalarAsync(dbc, intRes, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return intRes > 0

        End Function

        ''' <summary>
        ''' True only when ExecNonQueryAsync leaves a value above 0 in intRes.
        ''' </summary>
        Public Function ClearOldPwd(UserId As Integer) As Boolean

            Dim intRes As Integer

            Using dbc As New DBCommand(ClearOldPwdSql, Base_ModDB.Database.Connection)

                dbc.AddParameter("@UserId", DBDataType.String, UserId)
                Base_DBActions.ExecNonQueryAsync(dbc, intRes, Reflection.MethodBase.GetCurrentMethod.Name)

            End Using

            Return intRes > 0

        End Function

        ''' <summary>
        ''' Writes CurrentUser.LoggedOnTime as the last login of CurrentUser.UserID, so CurrentUser
        ''' must be filled before this call. Returns whatever ExecNonQueryAsync leaves in intRes,
        ''' starting from 0.
        ''' </summary>
        Public Function SetLastLogin() As Integer

            Dim intRes As Integer = 0

            Using dbc As New DBCommand(CSQLCmd.Login.SetLastLogin, Base_ModDB.Database.Connection)
                dbc.AddParameter("LastLoginDate", DBDataType.Timestamp, CurrentUser.LoggedOnTime)
                dbc.AddParameter("MitarbeiterID", DBDataType.Int32, CurrentUser.UserID)
                Base_DBActions.ExecNonQueryAsync(dbc, intRes, Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

            Return intRes

        End Function

        Public Function SetWrongPWDCount(intUID As Integer) As Integer

            Dim intRes As Integer = 0

            Using dbc As New Base_ModDB.DBCommand(CSQLCmd.Login.SetWrongPWDCount, Base_ModDB.Database.Connection)
                dbc.AddParameter("MitarbeiterID", Base_ModDB.DBDataType.Int32, intUID)
                Base_DBActions.ExecNonQueryAsync(dbc, intRes, Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

            Return intRes
        End Function

        ''' <summary>
        ''' Records the current machine against a company: its name, its screen resolution, the OS
        ''' version passed through Cut(100), the installed .NET versions and the database driver in
        ''' use.
        ''' </summary>
        Public Function SetClientInfo(CompanyID As Integer) As Integer
            Dim intRes As Integer = 0

            Using dbc As New Base_ModDB.DBCommand(CSQLCmd.Login.SetClientInfo, Base_ModDB.Database.Connection)
                dbc.AddParameter("CompanyID", Base_ModDB.DBDataType.Int32, CompanyID)
                dbc.AddParameter("Name", Base_ModDB.DBDataType.String, Base_ModComputer.Name)
                dbc.AddParameter("ScreenResolution", Base_ModDB.DBDataType.String, Base_ModComputer.ScreenResolution)
                dbc.AddParameter("OS", Base_ModDB.DBDataType.String, Base_ModComputer.OSVersion.Cut(100))
                ' The registry's .NET versions are joined with line breaks, so one text value
                ' holds all of them.
                dbc.AddParameter("InstalledNetFrameworks", Base_ModDB.DBDataType.String, String.Join(Environment.NewLine, Base_ModComputer.GetNETVersionFromRegistry.ToArray))

                Dim libName As String = Base_ModDB.Database.DriverType.GetEnumDescription()
                dbc.AddParameter("UsedDbDriver", DBDataType.String, libName)

                Base_DBActions.ExecNonQueryAsync(dbc, intRes, Reflection.MethodBase.GetCurrentMethod.Name)
            End Using

            Return intRes
        End Function

        ''' <summary>
        ''' Plain data holder for one row of the login query; GetLoginInfo sets every property at
        ''' once, and no property has logic of its own.
        ''' </summary>
        Public Class LoginInfo

            Public Property UserId As Integer
            Public Property Companyid As Integer
            Public Property Firmaname As String
            Public Property Benutzername As String
            Public Property Passwort As String
            Public Property PwdSalt As String
            Public Property Nachname As String
            Public Property Vorname As String
            Public Property IsLockedOut As Boolean
            Public Property IsGleitzeit As Boolean
            Public Property FirmengruppeID As Integer
            Public Property URL_AliquotOnCreate As Integer
            Public Property IsAdmin As Boolean
            Public Property IsAdminNow As Boolean
            Public Property IsSysAdmin As Boolean
            Public Property ServerTimeStamp As Date
            Public Property FunktionID As Integer
            Public Property AllowFeeEdit As Boolean

        End Class


    End Module
End Namespace
