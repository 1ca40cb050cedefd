' Writes and removes rows that describe a client session. SetSession gathers the current user,
' company, machine name, app version, primary-screen size and processor, runs one scalar command
' and returns its integer result. DelSession and SetSession_User each take a session ID and return
' the Boolean from ExecNonQueryAsync. SetSession chooses how to execute from the configured driver
' type and pooling flag.
Namespace Query.Sessions
Module mdlQuery_Sessions


    ''' <summary>
    ''' Passed as the operation name in both pooled branches of SetSession, where the other methods
    ''' pass the reflected method name.
    ''' </summary>
    Public Const SetSessionMethodName As String = "SetSession"

    Public Function DelSession(ByVal intSessionID As Integer) As Boolean

        Using cmd As New Base.Database.DBCommand(CSQLCmd.Sessions.DelSession, Base.Database.Database.Connection)
            cmd.AddParameter("SessionID", Base.Database.DBDataType.Int32, intSessionID)

            Return Base.DBActions.ExecNonQueryAsync(cmd, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Using

    End Function


    Public Function SetSession() As Integer
        Dim result As Integer = 0

        ' Stays 0 when nobody is logged on, so an anonymous session is sent with MitarbeiterID 0.
        Dim _CurrentUserID As Integer = 0

        If CurrentUser.IsLoggedOn Then
            _CurrentUserID = CurrentUser.UserID
        End If

        Using cmd As New Base.Database.DBCommand(CSQLCmd.Sessions.SetSession, Base.Database.Database.Connection)

            cmd.AddParameter("MitarbeiterID", Base.Database.DBDataType.Int32, _CurrentUserID)
            cmd.AddParameter("FirmaID", Base.Database.DBDataType.Int32, Base.Database.Database.CompanyID)
            cmd.AddParameter("Computername", Base.Database.DBDataType.String, Base.Computer.Computer.Name)
            cmd.AddParameter("AppVersion", Base.Database.DBDataType.String, Base.Updater.Updater.CurrentVersion.ToString)
            ' Sent as width x height of the primary screen, for example "1920x1080".
            cmd.AddParameter("Screenresolution", Base.Database.DBDataType.String, CStr(Windows.Forms.Screen.PrimaryScreen.Bounds.Width) & "x" & CStr(Windows.Forms.Screen.PrimaryScreen.Bounds.Height))
            cmd.AddParameter("Processor", Base.Database.DBDataType.String, Base.Computer.Computer.Processor)

            ' Non-pooled connections execute directly and wait for the result. Pooled ones go
            ' through ExecScalarAsync (a pooled MySQL connection is never opened itself), and any
            ' other driver type throws.
            Select Case Base.Database.Database.DriverType
                Case Base.DriverTypes.MySql
                    If Base.Database.Database.UsePooling Then
                        ' Exit Select skips the direct execution below, so a pooled MySQL
                        ' connection only takes the ExecScalarAsync path.
                        Base.DBActions.ExecScalarAsync(cmd, result, SetSessionMethodName)
                        Exit Select
                    End If
                    Base.Zensavan.WriteLine("SetSession... (Don't run this cmd ASYNC)", Base.Zensavan.LineTypes.Log)

                    ' DirectCast needs the scalar to be a boxed Integer; a boxed Long, Decimal or
                    ' DBNull throws InvalidCastException here and in the ODBC branch.
                    result = DirectCast(cmd.ExecuteScalar(), Integer)

                Case Base.DriverTypes.Odbc
                    If Base.Database.Database.UsePooling Then
                        Dim tmp_result As Integer = 0
                        Base.DBActions.ExecScalarAsync(cmd, tmp_result, SetSessionMethodName)
                        result = tmp_result
                    Else
                        Base.Zensavan.WriteLine("SetSession... (Don't run this cmd ASYNC)", Base.Zensavan.LineTypes.Log)
                        result = DirectCast(cmd.ExecuteScalar(), Integer)
                    End If

                Case Else
                    Throw New Base.Database.MySqlDriverTypeException("SetSession-Command konnte nicht abgesetzt werden.")
            End Select

        End Using

        ' Stays 0 if the pooled call does not fill it.
        Return result
    End Function

    Public Function SetSession_User(ByVal intSessionID As Integer,
                                    ByVal intUID As Integer) As Boolean

        Using cmd As New Base.Database.DBCommand(CSQLCmd.Sessions.SetSession_User, Base.Database.Database.Connection)

            cmd.AddParameter("SessionID", Base.Database.DBDataType.Int32, intSessionID)
            cmd.AddParameter("MitarbeiterID", Base.Database.DBDataType.Int32, intUID)

            Return Base.DBActions.ExecNonQueryAsync(cmd, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Using

    End Function

End Module
End Namespace
