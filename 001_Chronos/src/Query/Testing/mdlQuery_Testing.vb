' Hand-run checks of the database path. Two methods send literal SELECTs through the shared
' DBCommand wrapper and show the returned string in a message box. TestAsync opens its own
' MySqlConnection and echoes a DateTime parameter back via ExecuteScalarAsync.
Imports MySql.Data.MySqlClient

Namespace Query.Testing
Module mdlQuery_Testing

    Public Function Select_a_string() As String

        Dim RetVal As String = ""

        Using cmd As New Base.Database.DBCommand("SELECT 'Select-Test erfolgreich.';", Base.Database.Database.Connection)
            Base.DBActions.ExecScalarAsync(cmd, RetVal, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Using

        MsgBox(RetVal)

        Return RetVal
    End Function

    Public Function Select_a_string_from_parameter() As String

        Dim RetVal As String = ""
        Dim _CurrentUserID As Integer = 0

        If CurrentUser.IsLoggedOn Then
            _CurrentUserID = CurrentUser.UserID
        End If

        ' The ? placeholder is bound to ParamEins, copied into a session variable and selected
        ' back, so the expected result is the parameter text itself.
        Using cmd As New Base.Database.DBCommand("SET @ParamEins=?; SELECT @ParamEins;", Base.Database.Database.Connection)
            cmd.AddParameter("ParamEins", Base.Database.DBDataType.String, "Teststring from parameter.")
            Base.DBActions.ExecScalarAsync(cmd, RetVal, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Using

        MsgBox(RetVal)

        Return RetVal
    End Function

    Public Async Function TestAsync() As Task(Of Date)

        Dim RetVal As Date

        ' Using disposes this separate connection when done; the shared connection is not touched.
        Using conn As MySqlConnection = Await Base.Database.Database.CreateAndOpenNewConnectionAsync

            Using cmd As New MySqlCommand("SELECT @Date;", conn)

                Base.Database45.Database45.AddMySqlParamWithValue(cmd, "Date", MySqlDbType.DateTime, Now)

                RetVal = Await cmd.ExecuteScalarAsync
            End Using

        End Using

        Return RetVal
    End Function

End Module
End Namespace
