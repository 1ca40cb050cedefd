' Runs scalar, non-query and reader commands against MySQL through either an ODBC connection or a
' MySQL connector connection, while the UI thread keeps pumping messages. Each public entry point
' checks that the driver is loaded, picks the ODBC or connector path from the command's runtime
' type, and for typed scalars converts the raw object afterwards. The database call runs on a
' delegate's BeginInvoke worker. The calling thread polls it every 25 ms, shows a busy form after
' a few seconds and stops waiting past the command timeout. Without pooling, each call first takes
' a ticket from the shared WaitQueue, then locks the shared connection and retries after
' connection loss. With pooling, the call runs once on a connection opened from the connection
' string.
Imports MySql.Data.MySqlClient

imports System.Net.Sockets
Imports Base.Database.ConnStr
Imports Base.Extensions

''' <summary>
''' Every member is Shared, so a change to a setting here applies to all callers in the process at
''' once, including calls already waiting in a polling loop.
''' </summary>
Public Class DBActions

#Region "Settings"
    ''' <summary>
    ''' Method names in this list suppress the user-facing error dialogs in the catch blocks below.
    ''' The failure still shows to the caller as a False result, because erg is only set by a
    ''' successful EndInvoke. Matching is exact and case-sensitive, since List.Contains uses default
    ''' string equality.
    ''' </summary>
    Private Shared ReadOnly ErrorReportIgnoredReports As New List(Of String) _
        From {
            "SetException"
        } 'Methode(n) die prinzipiell keinen Fehlerbericht produzieren (z.B. Systemfelder datenbankübergreifend)

    Public Shared CmdTimeout As Integer = 15
    ''' <summary>
    ''' Whole seconds a command may run before the busy form appears. The polling loops test the
    ''' timeout case first and this threshold second. With the value 2, the form opens on the first
    ''' poll that finds sec = 2, and its label is rewritten on every 25 ms poll after that.
    ''' </summary>
    Private Shared ReadOnly ShowQueryBusyDialogSeconds As Integer = 2
    ''' <summary>
    ''' Number of attempts the non-pooled paths make. The loops count i down from this value to 1,
    ''' so 2 gives exactly one retry. Only the attempt with i = 1 reports general errors. An attempt
    ''' that completes or times out leaves the loop at once. A value of 0 or less skips the loop
    ''' entirely, and the method returns False with its output untouched.
    ''' </summary>
    Public Shared RetryOnError As Integer = 2
#End Region

#Region "Testen, ob Netzver./Server responsive ist"
    'Serveradresse anping'en (für ConnectionString nutzen)
    Public Shared Function TestNetConnection(ConnectionString As String) As Boolean
        ' Opens and then closes a throwaway connection built from the given string; no network
        ' ping is sent. Any failure, such as an unknown host, wrong credentials or a malformed
        ' string, becomes False, and the exception is discarded.
        Try
            Using con As New MySqlConnection(ConnectionString)
                con.Open()
                con.Close()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Fehleranfällige Connections erneut öffnen"
    ''' <summary>
    ''' Dispatches on the runtime type of DBcon.Con to the ODBC or connector overload. That overload
    ''' reports through IsReconnected whether a reconnect took place and returns True when the
    ''' connection is usable afterwards. A connection object of any other type raises
    ''' ArgumentException.
    ''' </summary>
    Public Shared Function ReopenIfClosedAsync(DBcon As Base.Database.DBConnection, Optional ShowLoadingForm As Boolean = True) As Boolean
        ' This entry point throws when the driver is not loaded, unlike the Exec entry points
        ' further down, which show an offline notice and return False.
        If Not Base.Database.Database.DriverLoaded Then Throw New MySqlDriverException
        Dim IsReturn As Boolean = False
        Dim IsReconnected As Boolean = False

        If TypeOf DBcon.Con Is Odbc.OdbcConnection Then
            IsReturn = DBActions.ReopenIfClosedAsync(CType(DBcon.Con, Odbc.OdbcConnection), IsReconnected, ShowLoadingForm)
        ElseIf TypeOf DBcon.Con Is MySqlConnection Then
            IsReturn = DBActions.ReopenIfClosedAsync(CType(DBcon.Con, MySqlConnection), IsReconnected, ShowLoadingForm)
        Else
            Throw New ArgumentException("Unknown type of connection object.")
        End If

        ' Raised on the calling thread after the overload returns, and only when IsReconnected was
        ' set. With pooling that happens on every successful SELECT 1 check. Without pooling it
        ' happens only when a Closed connection was actually reopened.
        If IsReconnected Then DBcon.RaiseReconnected()

        Return IsReturn
    End Function

    ''' <summary>
    ''' Delegate used to run ReopenIfClosedODBC through BeginInvoke and EndInvoke. The ByRef
    ''' connection argument has to be passed again to EndInvoke.
    ''' </summary>
    Private Delegate Function AsyncConODBC(ByRef con As Odbc.OdbcConnection) As Boolean

    ''' <summary>
    ''' Runs on the worker thread. The outer State test avoids taking the lock when the connection
    ''' is already open. The repeated test inside SyncLock lets a second thread that waited on the
    ''' lock skip the reopen once the first thread has finished it.
    ''' </summary>
    Private Shared Function ReopenIfClosedODBC(ByRef con As Odbc.OdbcConnection) As Boolean
        Try
            If con.State <> ConnectionState.Open Then
                SyncLock con
                    'des einen Thread sein Glück, der and. Thread prüft auf Status "Open" - dann nix machen...
                    If con.State <> ConnectionState.Open Then
                        ' Close comes before the ConnectionString assignment because ADO.NET
                        ' connections only accept a new connection string while closed. The string
                        ' is rebuilt from ConnStr for the ODBC driver type on each reopen.
                        con.Close()
                        con.ConnectionString = Base.Database.ConnStr.ConnStr.ConnectionString(DriverTypes.ODBC)
                        con.Open()
                    End If
                End SyncLock
            End If
            Return True
        Catch ex As Exception
            ' Any failure, including one from Open, is shown in a message box raised from the
            ' worker thread and then turned into False. EndInvoke therefore returns a flag and
            ' never rethrows.
            MessageBox.Show("Verbindung zum Server ist nicht (mehr) aktiv. Bitte Überprüfen Sie die Einstellungen oder stellen Sie sicher, dass eine Netzwerk- und Internetverbindung vorhanden ist." & Environment.NewLine &
                           Environment.NewLine & "Zusätzliche Informationen:" & Environment.NewLine & ex.Message, Base.CurrentApplication.Name(), MessageBoxButtons.OK,
                           MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A reopen starts only when State is exactly Closed. Any other state returns True at once
    ''' without touching the connection. While the worker runs, the calling thread sleeps in 25 ms
    ''' steps and pumps messages, optionally behind a topmost wait form. This wait ends only when
    ''' the worker finishes.
    ''' </summary>
    Private Shared Function ReopenIfClosedAsync(con As Odbc.OdbcConnection, ByRef IsReconnected As Boolean, Optional ShowLoadingForm As Boolean = True) As Boolean
        If con.State = ConnectionState.Closed Then
            Dim asyncReopen As New AsyncConODBC(AddressOf ReopenIfClosedODBC)
            Dim ar As IAsyncResult = asyncReopen.BeginInvoke(con, Nothing, Nothing)

            Dim f As frmWaiting = Nothing
            If ShowLoadingForm Then
                f = New frmWaiting("Verbindungwiederherstellung zur Datenbank...") With {.TopMost = True}
                f.Show()
            End If

            While Not ar.IsCompleted
                Threading.Thread.Sleep(25)
                Application.DoEvents()
            End While
            ' The form is disposed before EndInvoke, so it is already gone when the result is
            ' collected.
            If f IsNot Nothing Then f.Dispose()

            Dim ret As Boolean = asyncReopen.EndInvoke(con, ar)
            ' IsReconnected is only ever set to True here. After a failed reopen it keeps the
            ' caller's value, which the public wrapper initialises to False.
            If ret = True Then IsReconnected = True
            Return ret
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Delegate that runs ReopenIfClosedNET on a worker thread, with the connection passed back
    ''' again at EndInvoke.
    ''' </summary>
    Private Delegate Function AsyncConNET(ByRef con As MySqlConnection) As Boolean

    ''' <summary>
    ''' Same double-checked reopen under a lock on the connection object as the ODBC version. Here
    ''' the string is rebuilt for the AdoNET driver type. Failures are reported by message box and
    ''' returned as False.
    ''' </summary>
    Private Shared Function ReopenIfClosedNET(ByRef con As MySqlConnection) As Boolean
        Try
            If con.State <> ConnectionState.Open Then
                SyncLock con
                    'des einen Thread sein Glück, der and. Thread prüft auf Status "Open" - dann nix machen...
                    If con.State <> ConnectionState.Open Then
                        ' Closing first keeps the ConnectionString assignment legal on a
                        ' connection that may be in a non-Open state other than Closed.
                        con.Close()
                        con.ConnectionString = Base.Database.ConnStr.ConnStr.ConnectionString(DriverTypes.AdoNET)
                        con.Open()
                    End If
                End SyncLock
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("Verbindung zum Server ist nicht (mehr) aktiv. Bitte Überprüfen Sie die Einstellungen oder stellen Sie sicher, dass eine Netzwerk- und Internetverbindung vorhanden ist." & Environment.NewLine &
                            Environment.NewLine & "Zusätzliche Informationen:" & Environment.NewLine & ex.Message, Base.CurrentApplication.Name(), MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' With pooling, the passed connection is ignored. A separate pooled connection built from
    ''' ConnStr runs SELECT 1, and a result of 1 counts as a reconnect, so any reachable server
    ''' raises Reconnected. Without pooling, the flow matches the ODBC overload.
    ''' </summary>
    Private Shared Function ReopenIfClosedAsync(con As MySqlConnection, ByRef IsReconnected As Boolean, Optional ShowLoadingForm As Boolean = True) As Boolean
        If Database.Database.UsePooling Then
            'Testen ob Verbindung noch aktiv ist
            Try
                ' MySqlHelper opens and closes its own connection from the string, so this checks
                ' the server, not the state of con. For SELECT 1, CInt of the scalar is 1 and the
                ' check succeeds.
                IsReconnected = CInt(MySqlHelper.ExecuteScalar(Base.Database.ConnStr.ConnStr.ConnectionString, "SELECT 1;")) = 1
                Return IsReconnected
            Catch ex As MySqlException
                If ex.InnerException IsNot Nothing Then
                    If TypeOf ex.InnerException Is MySqlException Then
                        Select Case DirectCast(ex.InnerException, MySqlException).Number
                            Case 1045, 1698
                                ShowMessage.ShowMessage.Information("Zugangsdaten zum Server sind nicht korrekt.")
                            Case Else
                                ShowMessage.ShowMessage.Exception(ex, "Fehler beim Verbindungsaufbau zum Server.")
                        End Select
                    ElseIf TypeOf ex.InnerException Is SocketException Then
                        Select Case DirectCast(ex.InnerException, SocketException).ErrorCode
                            Case 11001
                                ShowMessage.ShowMessage.Information($"Der angegebene Host '{ConnStr.Host}' ist unbekannt.")
                            Case Else
                                ShowMessage.ShowMessage.Exception(ex, "Fehler beim Verbindungsaufbau zum Server.")
                        End Select
                    End If
                End If
                IsReconnected = False
                Return False
            End Try
        End If

        ' Reached only without pooling, because both pooled branches above return.
        If con.State = ConnectionState.Closed Then
            Dim asyncReopen As New AsyncConNET(AddressOf ReopenIfClosedNET)
            Dim ar As IAsyncResult = asyncReopen.BeginInvoke(con, Nothing, Nothing)

            Dim f As frmWaiting = Nothing
            If ShowLoadingForm Then
                f = New frmWaiting("Verbindungwiederherstellung zur Datenbank...") With {.TopMost = True}
                f.Show()
            End If

            While Not ar.IsCompleted
                Threading.Thread.Sleep(25)
                Application.DoEvents()
            End While
            If f IsNot Nothing Then f.Dispose()

            Dim ret As Boolean = asyncReopen.EndInvoke(con, ar)
            If ret = True Then IsReconnected = True
            Return ret
        Else
            Return True
        End If
    End Function

#End Region

#Region "ExecScalar"
    ''' <summary>
    ''' ReturnValue is ByRef, so the worker's result is handed back through EndInvoke. BeginInvoke
    ''' only passes the value the variable holds at call time.
    ''' </summary>
    Private Delegate Function ExecScalarDelegateODBC(cmd As Odbc.OdbcCommand, ByRef ReturnValue As [Object]) As Boolean

    ''' <summary>
    ''' Entry point for a Boolean scalar. When the driver is not loaded it shows an offline notice
    ''' and returns False, leaving bReturn untouched. Otherwise the command's runtime type selects
    ''' the ODBC or connector path, and any other command type throws ArgumentException. The public
    ''' overloads for other result types repeat this dispatch.
    ''' </summary>
    Public Shared Function ExecScalarAsync(cmd As Database.DBCommand, ByRef bReturn As Boolean, MethodeName As String) As Boolean
        Dim ret As Boolean = False
        If Not Database.Database.DriverLoaded Then
            ShowMessage.ShowMessage.Information("MySql-Treiber nicht initialisiert. Sie sind offline.", MessageImage.Exclamation)
            ret = False
        Else
            If TypeOf cmd.Command Is Odbc.OdbcCommand Then
                ret = ExecScalarAsync(CType(cmd.Command, Odbc.OdbcCommand), bReturn, MethodeName)
            ElseIf TypeOf cmd.Command Is MySqlCommand Then
                ' Only the connector path with pooling raises ExecuteStatement on the shared
                ' connection, passing MethodeName. It is raised on the calling thread before the
                ' query starts. The ODBC path never raises it.
                If Database.Database.UsePooling Then Database.Database.Connection.RaiseExecuteStatement(MethodeName)
                ret = ExecScalarAsync(CType(cmd.Command, MySqlCommand), bReturn, MethodeName)
            Else
                Throw New ArgumentException("Unknown type of command object.")
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Same dispatch as the Boolean overload. The typed wrapper converts with CInt and maps NULL to
    ''' 0.
    ''' </summary>
    Public Shared Function ExecScalarAsync(cmd As Database.DBCommand, ByRef iReturn As Integer, MethodeName As String) As Boolean
        If Not Database.Database.DriverLoaded Then
            ShowMessage.ShowMessage.Information("MySql-Treiber nicht initialisiert. Sie sind offline.", MessageImage.Exclamation)
            Return False
        Else
            If TypeOf cmd.Command Is Odbc.OdbcCommand Then
                Return ExecScalarAsync(CType(cmd.Command, Odbc.OdbcCommand), iReturn, MethodeName)
            ElseIf TypeOf cmd.Command Is MySqlCommand Then
                ' The event is raised before the command starts, so handlers run before any busy
                ' form appears.
                If Database.Database.UsePooling Then Database.Database.Connection.RaiseExecuteStatement(MethodeName)
                Return ExecScalarAsync(CType(cmd.Command, MySqlCommand), iReturn, MethodeName)
            Else
                Throw New ArgumentException("Unknown type of command object.")
            End If
        End If
    End Function

    ''' <summary>
    ''' Same dispatch. The Double wrapper converts with CDbl and maps NULL to 0.
    ''' </summary>
    Public Shared Function ExecScalarAsync(cmd As Database.DBCommand, ByRef dReturn As Double, MethodeName As String) As Boolean
        If Not Database.Database.DriverLoaded Then
            ShowMessage.ShowMessage.Information("MySql-Treiber nicht initialisiert. Sie sind offline.", MessageImage.Exclamation)
            Return False
        Else
            If TypeOf cmd.Command Is Odbc.OdbcCommand Then
                Return ExecScalarAsync(CType(cmd.Command, Odbc.OdbcCommand), dReturn, MethodeName)
            ElseIf TypeOf cmd.Command Is MySqlCommand Then
                If Database.Database.UsePooling Then Database.Database.Connection.RaiseExecuteStatement(MethodeName)
                Return ExecScalarAsync(CType(cmd.Command, MySqlCommand), dReturn, MethodeName)
            Else
                Throw New ArgumentException("Unknown type of command object.")
            End If
        End If
    End Function

    ''' <summary>
    ''' Same dispatch. The Decimal wrapper converts with CDec and maps NULL to 0.
    ''' </summary>
    Public Shared Function ExecScalarAsync(cmd As Database.DBCommand, ByRef dReturn As Decimal, MethodeName As String) As Boolean
        If Not Database.Database.DriverLoaded Then
            ShowMessage.ShowMessage.Information("MySql-Treiber nicht initialisiert. Sie sind offline.", MessageImage.Exclamation)
            Return False
        Else
            If TypeOf cmd.Command Is Odbc.OdbcCommand Then
                Return ExecScalarAsync(CType(cmd.Command, Odbc.OdbcCommand), dReturn, MethodeName)
            ElseIf TypeOf cmd.Command Is MySqlCommand Then
                If Database.Database.UsePooling Then Database.Database.Connection.RaiseExecuteStatement(MethodeName)
                Return ExecScalarAsync(CType(cmd.Command, MySqlCommand), dReturn, MethodeName)
            Else
                Throw New ArgumentException("Unknown type of command object.")
            End If
        End If
    End Function

    ''' <summary>
    ''' Same dispatch. The String wrapper converts with CStr and maps NULL to an empty string.
    ''' </summary>
    Public Shared Function ExecScalarAsync(cmd As Database.DBCommand, ByRef strReturn As String, MethodeName As String) As Boolean
        If Not Database.Database.DriverLoaded Then
            ShowMessage.ShowMessage.Information("MySql-Treiber nicht initialisiert. Sie sind offline.", MessageImage.Exclamation)
            Return False
        Else
            If TypeOf cmd.Command Is Odbc.OdbcCommand Then
                Return ExecScalarAsync(CType(cmd.Command, Odbc.OdbcCommand), strReturn, MethodeName)
            ElseIf TypeOf cmd.Command Is MySqlCommand Then
                If Database.Database.UsePooling Then Database.Database.Connection.RaiseExecuteStatement(MethodeName)
                Return ExecScalarAsync(CType(cmd.Command, MySqlCommand), strReturn, MethodeName)
            Else
                Throw New ArgumentException("Unknown type of command object.")
            End If
        End If
    End Function

    ''' <summary>
    ''' Same dispatch. The Date wrapper substitutes a fixed fallback date when the run fails or the
    ''' value is NULL.
    ''' </summary>
    Public Shared Function ExecScalarAsync(cmd As Database.DBCommand, ByRef dReturn As Date, MethodeName As String) As Boolean
        If Not Database.Database.DriverLoaded Then
            ShowMessage.ShowMessage.Information("MySql-Treiber nicht initialisiert. Sie sind offline.", MessageImage.Exclamation)
            Return False
        Else
            If TypeOf cmd.Command Is Odbc.OdbcCommand Then
                Return ExecScalarAsync(CType(cmd.Command, Odbc.OdbcCommand), dReturn, MethodeName)
            ElseIf TypeOf cmd.Command Is MySqlCommand Then
                If Database.Database.UsePooling Then Database.Database.Connection.RaiseExecuteStatement(MethodeName)
                Return ExecScalarAsync(CType(cmd.Command, MySqlCommand), dReturn, MethodeName)
            Else
                Throw New ArgumentException("Unknown type of command object.")
            End If
        End If
    End Function

    ''' <summary>
    ''' Worker for the ODBC scalar path. The SyncLock on cmd.Connection serializes the ODBC scalar,
    ''' non-query and reader workers that share one connection object, so two of them never run on
    ''' it at once. True is returned only after ExecuteScalar completes; an exception instead
    ''' surfaces at EndInvoke on the calling thread.
    ''' </summary>
    Private Shared Function ExecScalar(cmd As Odbc.OdbcCommand, ByRef ReturnValue As [Object]) As Boolean
        ' Written from the worker thread, so the thread id appears between the padded method name
        ' the caller wrote and the result line written after EndInvoke.
        Zensavan.Write("(AsyncThreadID:" & Threading.Thread.CurrentThread.ManagedThreadId.ToString().PadLeft(3) & ") ")
        SyncLock cmd.Connection
            ReturnValue = cmd.ExecuteScalar
        End SyncLock
        Return True
    End Function

    ''' <summary>
    ''' Returns True only when the worker finished inside the timeout and EndInvoke returned True;
    ''' ReturnValue then holds the scalar, which may be Nothing or DBNull. A timeout ends with False
    ''' and ReturnValue unchanged, and it is not retried. An exception from the worker surfaces at
    ''' EndInvoke, mostly sets ReturnValue to -1, and moves on to the next attempt.
    ''' </summary>
    Private Shared Function ExecScalarAsync(cmd As Odbc.OdbcCommand, ByRef ReturnValue As Object, MethodeName As String) As Boolean
        Dim erg As Boolean = False
        Dim IsTimeout As Boolean = False

        ' Work runs only when the ticket reports Running. In any other state the method returns
        ' False and ReturnValue keeps its incoming value. Using disposes the ticket after all
        ' attempts, and also when a MySqlSignalException leaves the method.
        Using t As WaitQueueTicket = SQ.CreateTicket(MethodeName)
            If t.State = TicketState.Running Then
                For i As Integer = RetryOnError To 1 Step -1
                    Zensavan.Write((MethodeName & "... ").PadRight(40, " ")) 'write immediately because of delay in output StopWatch.Elapsed
                    Dim sw As New Zensavan.StopWatch
                    sw.Start()
                    Try
                        Dim asyncMet As New ExecScalarDelegateODBC(AddressOf ExecScalar)
                        ' Each attempt creates a fresh delegate and worker, passing the current
                        ' ReturnValue, which is -1 after a failed earlier attempt.
                        Dim ar As IAsyncResult = asyncMet.BeginInvoke(cmd, ReturnValue, Nothing, Nothing)

                        Dim f As frmWaiting = Nothing
                        Dim sec As Integer = 0
                        Dim startDT = Now
                        ' Worked example with CommandTimeout 30: the loop polls every 25 ms, the
                        ' busy form opens at sec = 2 and counts up, and once sec reaches 32 the
                        ' loop flags a timeout. Because the timeout case is tested first, the
                        ' label never shows more than 31. With CommandTimeout 0, waiting stops at
                        ' sec = 2 before the form opens.
                        While Not ar.IsCompleted
                            Threading.Thread.Sleep(25)
                            Application.DoEvents()

                            ' DateDiff counts whole seconds since startDT and returns a Long.
                            ' ToInt32 from the imported extensions narrows it to the Integer
                            ' matched below.
                            sec = DateDiff(DateInterval.Second, startDT, Now).ToInt32()
                            Select Case sec
                                Case Is > cmd.CommandTimeout + 1
                                    IsTimeout = True
                                    Zensavan.WriteLine("timeout.", Zensavan.LineTypes.SQL)
                                    Exit While
                                Case Is >= ShowQueryBusyDialogSeconds
                                    If f Is Nothing Then
                                        f = New frmWaiting("Interaktion mit Datenbank... (" & sec & ")") With {.TopMost = True}
                                        f.Show()
                                    Else
                                        f.lblDescription.Text = "Interaktion mit Datenbank... (" & sec & ")"
                                    End If
                            End Select
                        End While
                        ' Disposed before EndInvoke, so the form is already closed when EndInvoke
                        ' rethrows the worker's exception into the catch blocks.
                        If f IsNot Nothing Then f.Dispose()

                        ' EndInvoke is not called after a timeout, so ReturnValue keeps its
                        ' incoming value and erg stays False.
                        If IsTimeout = False Then
                            erg = asyncMet.EndInvoke(ReturnValue, ar)
                            Zensavan.WriteLine("done in " & sw.ElapsedSeconds(3) & " sec. (Value : " & If(ReturnValue Is Nothing, "Nothing", ReturnValue.ToString) & ")",
                                           Zensavan.LineTypes.SQL)
                        End If
                        ' Reached after success or after a timeout, so neither one causes another
                        ' attempt; only exceptions continue the loop.
                        Exit For
                    Catch ex As InvalidOperationException
                        If Not ErrorReportIgnoredReports.Contains(MethodeName) Then
                            Zensavan.WriteLine("SQL - Seems to be a connection lost!", Zensavan.LineTypes.SQL)
                            If i = 1 OrElse (Database.Database.DriverLoaded AndAlso Not ReopenIfClosedAsync(Database.Database.Connection, True)) Then
                                ShowMessage.ShowMessage.Exception(ex, "ODBC-Fehler bei Methode '" & MethodeName & "'. ")
                            End If
                        End If
                        ReturnValue = -1
                    Catch ex As MySqlException
                        ' A 1644 error is rethrown as MySqlSignalException. The exception leaves
                        ' the method at once, ending the retries without changing ReturnValue.
                        If ex.Number = 1644 Then
                            Throw New MySqlSignalException(ex.Message, ex.Number.ToString(), ex)
                        Else
                            ' Unlike the other branches, ReturnValue becomes -1 here only for
                            ' methods not in the ignore list; ignored methods keep the value from
                            ' before the attempt.
                            If Not ErrorReportIgnoredReports.Contains(MethodeName) Then
                                ShowMessage.ShowMessage.Exception(ex, "Mysql-Fehler bei Methode '" & MethodeName & "'. ")
                                ReturnValue = -1
                            End If
                        End If
                    Catch ex As Odbc.OdbcException
                        ' Any ODBC error in the collection with native number 1644 is rethrown as
                        ' the same MySqlSignalException the connector path uses, so callers catch
                        ' one type for both drivers. Other ODBC errors are shown only on the last
                        ' attempt.
                        For Each e As Odbc.OdbcError In ex.Errors
                            If e.NativeError = 1644 Then
                                Throw New MySqlSignalException(ex.Message, e.NativeError.ToString(), ex)
                            End If
                        Next
                        If Not ErrorReportIgnoredReports.Contains(MethodeName) AndAlso i = 1 Then
                            ShowMessage.ShowMessage.Exception(ex, "MySql-ODBC-Fehler bei Methode '" & MethodeName & "'. ")
                        End If
                        ReturnValue = -1
                    Catch ex As Exception
                        ' General failures are shown only on the final attempt. An earlier failure
                        ' is silent and simply retried.
                        If Not ErrorReportIgnoredReports.Contains(MethodeName) AndAlso i = 1 Then
                            ShowMessage.ShowMessage.Exception(ex, "Systemfehler bei Methode '" & MethodeName & "'. ")
                        End If
                        ReturnValue = -1
                    End Try
                Next
            End If
        End Using

        Return erg
    End Function

    ''' <summary>
    ''' tmp starts at 0, so a skipped or timed-out run yields False. Nothing and DBNull also give
    ''' False. Otherwise CInt runs and any nonzero value gives True. After a reported failure tmp is
    ''' -1, which gives True, so success is told by the returned flag and not by bReturn. The
    ''' conversion is outside any Try, so a non-numeric scalar throws to the caller.
    ''' </summary>
    Private Shared Function ExecScalarAsync(cmd As Odbc.OdbcCommand, ByRef bReturn As Boolean, MethodeName As String) As Boolean
        Dim result As Boolean
        Dim tmp As Object = 0
        result = ExecScalarAsync(cmd, tmp, MethodeName)
        If tmp Is Nothing OrElse IsDBNull(tmp) Then
            bReturn = False
        Else
            Dim i As Integer = CInt(tmp)
            If i = 0 Then
                bReturn = False
            Else
                bReturn = True
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' NULL becomes 0. A failure leaves the -1 from the catch block. A skipped or timed-out run
    ''' returns the seed 0. Only the returned flag tells these cases apart.
    ''' </summary>
    Private Shared Function ExecScalarAsync(cmd As Odbc.OdbcCommand, ByRef iReturn As Integer, MethodeName As String) As Boolean
        Dim result As Boolean
        Dim tmp As Object = 0
        result = ExecScalarAsync(cmd, tmp, MethodeName)
        If tmp Is Nothing OrElse IsDBNull(tmp) Then
            iReturn = 0
        Else
            iReturn = CInt(tmp)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Same mapping as the Integer wrapper, with CDbl. For example, a DECIMAL scalar of 2.5 comes
    ''' back as 2.5 and a failure as -1.
    ''' </summary>
    Private Shared Function ExecScalarAsync(cmd As Odbc.OdbcCommand, ByRef dReturn As Double, MethodeName As String) As Boolean
        Dim result As Boolean
        Dim tmp As Object = 0
        result = ExecScalarAsync(cmd, tmp, MethodeName)
        If tmp Is Nothing OrElse IsDBNull(tmp) Then
            dReturn = 0
        Else
            dReturn = CDbl(tmp)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Same mapping with CDec, which keeps the exact decimal value the driver returns.
    ''' </summary>
    Private Shared Function ExecScalarAsync(cmd As Odbc.OdbcCommand, ByRef dReturn As Decimal, MethodeName As String) As Boolean
        Dim result As Boolean
        Dim tmp As Object = 0
        result = ExecScalarAsync(cmd, tmp, MethodeName)
        If tmp Is Nothing OrElse IsDBNull(tmp) Then
            dReturn = 0
        Else
            dReturn = CDec(tmp)
        End If
        Return result
    End Function

    ''' <summary>
    ''' tmp starts as an empty string, so a skipped or timed-out run and a NULL result both give an
    ''' empty string. A failure gives the text -1 through CStr.
    ''' </summary>
    Private Shared Function ExecScalarAsync(cmd As Odbc.OdbcCommand, ByRef strReturn As String, MethodeName As String) As Boolean
        Dim result As Boolean
        Dim tmp As Object = ""
        result = ExecScalarAsync(cmd, tmp, MethodeName)
        If tmp Is Nothing OrElse IsDBNull(tmp) Then
            strReturn = ""
        Else
            strReturn = CStr(tmp)
        End If
        Return result
    End Function

    ''' <summary>
    ''' This wrapper also checks result, so a failed run never reaches CDate with the -1 sentinel or
    ''' the empty seed string. Every failure, timeout or NULL maps to the fixed fallback date.
    ''' </summary>
    Public Shared Function ExecScalarAsync(cmd As Odbc.OdbcCommand, ByRef dReturn As Date, MethodeName As String) As Boolean
        Dim result As Boolean
        Dim tmp As Object = ""
        result = ExecScalarAsync(cmd, tmp, MethodeName)
        If Not result OrElse tmp Is Nothing OrElse IsDBNull(tmp) Then
            dReturn = New Date(1900, 1, 1)
        Else
            dReturn = CDate(tmp)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Connector-side delegate with the same ByRef handoff of the scalar through EndInvoke.
    ''' </summary>
    Private Delegate Function ExecScalarDelegateNET(cmd As MySqlCommand, ByRef ReturnValue As [Object]) As Boolean

    ''' <summary>
    ''' With pooling, the command's parameters are copied into an array, and MySqlHelper runs the
    ''' text on its own connection opened from cmd.Connection's connection string. No lock is taken,
    ''' so cmd.Connection must be set but need not be open. Without pooling, the worker locks
    ''' cmd.Connection like the ODBC worker. success becomes True only after the scalar returns.
    ''' </summary>
    Private Shared Function ExecScalar(cmd As MySqlCommand, ByRef ReturnValue As [Object]) As Boolean
        Zensavan.Write("(AsyncThreadID:" & Threading.Thread.CurrentThread.ManagedThreadId.ToString().PadLeft(3) & ") ")
        Dim success As Boolean = False
        If Database.Database.UsePooling Then
            Dim lst As New List(Of MySqlParameter)
            For Each p As MySqlParameter In cmd.Parameters
                lst.Add(p)
            Next
            ReturnValue = MySqlHelper.ExecuteScalar(cmd.Connection.ConnectionString, cmd.CommandText, lst.ToArray())
            success = True
        Else
            SyncLock cmd.Connection
                ReturnValue = cmd.ExecuteScalar
            End SyncLock
            success = True
        End If
        Return success
    End Function

    ''' <summary>
    ''' There are two flows. With pooling, the method makes a single attempt with no ticket and no
    ''' retry. Without pooling, it follows the same ticket, retry and reopen flow as the ODBC
    ''' version. Both use the same 25 ms polling, busy form and timeout rule, and both return True
    ''' only after a successful EndInvoke.
    ''' </summary>
    Private Shared Function ExecScalarAsync(cmd As MySqlCommand, ByRef ReturnValue As Object, MethodeName As String) As Boolean
        Dim erg As Boolean = False
        Dim IsTimeout As Boolean = False

        ' Without the ticket, pooled calls from different parts of the program do not wait for one
        ' another. The worker's own connection is what makes that possible.
        If Database.Database.UsePooling Then
            Dim sw As New Zensavan.StopWatch
            sw.Start()
            Zensavan.Write((MethodeName & "... ").PadRight(40, " ")) 'write immediately because of delay in output StopWatch.Elapsed
            Try
                Dim asyncMet As New ExecScalarDelegateNET(AddressOf ExecScalar)
                Dim ar As IAsyncResult = asyncMet.BeginInvoke(cmd, ReturnValue, Nothing, Nothing)

                Dim f As frmWaiting = Nothing
                Dim sec As Integer = 0
                Dim startDT = Now
                While Not ar.IsCompleted
                    Threading.Thread.Sleep(25)
                    Application.DoEvents()

                    sec = DateDiff(DateInterval.Second, startDT, Now).ToInt32()
                    Select Case sec
                        Case Is > cmd.CommandTimeout + 1
                            IsTimeout = True
                            Zensavan.WriteLine("timeout.", Zensavan.LineTypes.SQL)
                            Exit While
                        Case Is >= ShowQueryBusyDialogSeconds
                            If f Is Nothing Then
                                f = New frmWaiting("Interaktion mit Datenbank... (" & sec & ")") With {.TopMost = True}
                                f.Show()
                            Else
                                f.lblDescription.Text = "Interaktion mit Datenbank... (" & sec & ")"
                            End If
                    End Select
                End While
                If f IsNot Nothing Then f.Dispose()

                If IsTimeout = False Then
                    erg = asyncMet.EndInvoke(ReturnValue, ar)
                    Zensavan.WriteLine("done in " & sw.ElapsedSeconds(3) & " sec. (Value : " & If(ReturnValue Is Nothing, "Nothing", ReturnValue.ToString) & ")",
                                Zensavan.LineTypes.SQL)
                End If
            Catch ex As InvalidOperationException
                Zensavan.WriteLine("SQL - Seems to be a connection lost!", Zensavan.LineTypes.SQL)
                If Not ErrorReportIgnoredReports.Contains(MethodeName) Then
                    ShowMessage.ShowMessage.Exception(ex, "MySqlNET-Fehler bei Methode '" & MethodeName & "'. ")
                End If
                ReturnValue = -1
            Catch ex As MySqlException
                ' A signal error is rethrown here as well, so pooled and non-pooled callers see
                ' the same exception type.
                If ex.Number = 1644 Then
                    Throw New MySqlSignalException(ex.Message, ex.Number.ToString(), ex)
                Else
                    If Not ErrorReportIgnoredReports.Contains(MethodeName) Then
                        ShowMessage.ShowMessage.Exception(ex, "Mysql-Fehler bei Methode '" & MethodeName & "'. ")
                    End If
                    ReturnValue = -1
                End If
            Catch ex As Exception
                If Not ErrorReportIgnoredReports.Contains(MethodeName) Then
                    ShowMessage.ShowMessage.Exception(ex, "Systemfehler bei Methode '" & MethodeName & "'. ")
                End If
                ReturnValue = -1
            End Try
        Else
            ' Non-pooled flow: every call first needs a Running ticket, then works on the shared
            ' connection under its lock.
            Using t As WaitQueueTicket = SQ.CreateTicket(MethodeName)
                If t.State = TicketState.Running Then
                    For i As Integer = RetryOnError To 1 Step -1
                        Zensavan.Write((MethodeName & "... ").PadRight(40, " ")) 'write immediately because of delay in output StopWatch.Elapsed
                        Dim sw As New Zensavan.StopWatch
                        sw.Start()
                        Try
                            Dim asyncMet As New ExecScalarDelegateNET(AddressOf ExecScalar)
                            Dim ar As IAsyncResult = asyncMet.BeginInvoke(cmd, ReturnValue, Nothing, Nothing)

                            Dim f As frmWaiting = Nothing
                            Dim sec As Integer = 0
                            Dim startDT = Now
                            While Not ar.IsCompleted
                                Threading.Thread.Sleep(25)
                                Application.DoEvents()

                                sec = DateDiff(DateInterval.Second, startDT, Now).ToInt32()
                                Select Case sec
                                    Case Is > cmd.CommandTimeout + 1
                                        IsTimeout = True
                                        Zensavan.WriteLine("timeout.", Zensavan.LineTypes.SQL)
                                        Exit While
                                    Case Is >= ShowQueryBusyDialogSeconds
                                        If f Is Nothing Then
                                            f = New frmWaiting("Interaktion mit Datenbank... (" & sec & ")") With {.TopMost = True}
                                            f.Show()
                                        Else
                                            f.lblDescription.Text = "Interaktion mit Datenbank... (" & sec & ")"
                                        End If
                                End Select
                            End While
                            If f IsNot Nothing Then f.Dispose()

                            If IsTimeout = False Then
                                erg = asyncMet.EndInvoke(ReturnValue, ar)
                                Zensavan.WriteLine("done in " & sw.ElapsedSeconds(3) & " sec. (Value : " & If(ReturnValue Is Nothing, "Nothing", ReturnValue.ToString) & ")",
                                            Zensavan.LineTypes.SQL)
                            End If
                            Exit For
                        Catch ex As InvalidOperationException
                            Zensavan.WriteLine("SQL - Seems to be a connection lost!", Zensavan.LineTypes.SQL)
                            If Not ErrorReportIgnoredReports.Contains(MethodeName) Then
                                ' When i = 2, the global connection is reopened and the error is
                                ' shown only if the reopen fails. When i = 1, the error is shown
                                ' directly. The next attempt follows if one remains.
                                If i = 1 OrElse (Database.Database.DriverLoaded AndAlso Not ReopenIfClosedAsync(Database.Database.Connection, True)) Then
                                    ShowMessage.ShowMessage.Exception(ex, "MySqlNET-Fehler bei Methode '" & MethodeName & "'. ")
                                End If
                            End If
                            ReturnValue = -1
                        Catch ex As MySqlException When ex.Number = 1644
                            Throw New MySqlSignalException(ex.Message, ex.Number.ToString(), ex)
                        Catch ex As Exception
                            If Not ErrorReportIgnoredReports.Contains(MethodeName) AndAlso i = 1 Then
                                ShowMessage.ShowMessage.Exception(ex, "Systemfehler bei Methode '" & MethodeName & "'. ")
                            End If
                            ReturnValue = -1
                        End Try
                    Next
                End If
            End Using
        End If

        Return erg
    End Function

    ''' <summary>
    ''' Mirrors the ODBC Boolean wrapper: seed 0, NULL as False, nonzero as True, and a failure's -1
    ''' as True, so check the returned flag.
    ''' </summary>
    Private Shared Function ExecScalarAsync(cmd As MySqlCommand, ByRef bReturn As Boolean, MethodeName As String) As Boolean
        Dim result As Boolean
        Dim tmp As Object = 0
        result = ExecScalarAsync(cmd, tmp, MethodeName)
        If tmp Is Nothing OrElse IsDBNull(tmp) Then
            bReturn = False
        Else
            Dim i As Integer = CInt(tmp)
            If i = 0 Then
                bReturn = False
            Else
                bReturn = True
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Mirrors the ODBC Integer wrapper: NULL gives 0, failure gives -1, and a skipped or timed-out
    ''' run keeps the seed 0.
    ''' </summary>
    Private Shared Function ExecScalarAsync(cmd As MySqlCommand, ByRef iReturn As Integer, MethodeName As String) As Boolean
        Dim result As Boolean
        Dim tmp As Object = 0
        result = ExecScalarAsync(cmd, tmp, MethodeName)
        If tmp Is Nothing OrElse IsDBNull(tmp) Then
            iReturn = 0
        Else
            iReturn = CInt(tmp)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Mirrors the ODBC Double wrapper, converting with CDbl.
    ''' </summary>
    Private Shared Function ExecScalarAsync(cmd As MySqlCommand, ByRef dReturn As Double, MethodeName As String) As Boolean
        Dim result As Boolean
        Dim tmp As Object = 0
        result = ExecScalarAsync(cmd, tmp, MethodeName)
        If tmp Is Nothing OrElse IsDBNull(tmp) Then
            dReturn = 0
        Else
            dReturn = CDbl(tmp)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Mirrors the ODBC Decimal wrapper, converting with CDec.
    ''' </summary>
    Private Shared Function ExecScalarAsync(cmd As MySqlCommand, ByRef dReturn As Decimal, MethodeName As String) As Boolean
        Dim result As Boolean
        Dim tmp As Object = 0
        result = ExecScalarAsync(cmd, tmp, MethodeName)
        If tmp Is Nothing OrElse IsDBNull(tmp) Then
            dReturn = 0
        Else
            dReturn = CDec(tmp)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Mirrors the ODBC String wrapper: an empty seed, NULL as an empty string and failure as the
    ''' text -1.
    ''' </summary>
    Private Shared Function ExecScalarAsync(cmd As MySqlCommand, ByRef strReturn As String, MethodeName As String) As Boolean
        Dim result As Boolean
        Dim tmp As Object = ""
        result = ExecScalarAsync(cmd, tmp, MethodeName)
        If tmp Is Nothing OrElse IsDBNull(tmp) Then
            strReturn = ""
        Else
            strReturn = CStr(tmp)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Also checks result before CDate, so failures, timeouts and NULL all map to the fixed
    ''' fallback date.
    ''' </summary>
    Private Shared Function ExecScalarAsync(cmd As MySqlCommand, ByRef dReturn As Date, MethodeName As String) As Boolean
        Dim result As Boolean
        Dim tmp As Object = ""
        result = ExecScalarAsync(cmd, tmp, MethodeName)
        If Not result OrElse tmp Is Nothing OrElse IsDBNull(tmp) Then
            dReturn = New Date(1900, 1, 1)
        Else
            dReturn = CDate(tmp)
        End If
        Return result
    End Function

#End Region

#Region "ExecNonQuery"
    ''' <summary>
    ''' Convenience overload that discards the affected-row count. Its local starts at 0, which is
    ''' also the value left after a timeout.
    ''' </summary>
    Public Shared Function ExecNonQueryAsync(cmd As Database.DBCommand, MethodeName As String) As Boolean
        Dim iReturn As Integer = 0
        Return ExecNonQueryAsync(cmd, iReturn, MethodeName)
    End Function

    ''' <summary>
    ''' Same driver check and dispatch as the scalar entry points. iReturn receives the affected-row
    ''' count reported by the driver, -1 after a handled error, and is unchanged after a timeout or
    ''' when the driver is not loaded.
    ''' </summary>
    Public Shared Function ExecNonQueryAsync(cmd As Database.DBCommand, ByRef iReturn As Integer, MethodeName As String) As Boolean
        Dim ret As Boolean = False
        If Not Database.Database.DriverLoaded Then
            ShowMessage.ShowMessage.Information("MySql-Treiber nicht initialisiert. Sie sind offline.", MessageImage.Exclamation)
            ret = False
        Else
            If TypeOf cmd.Command Is Odbc.OdbcCommand Then
                ret = ExecNonQueryAsync(CType(cmd.Command, Odbc.OdbcCommand), iReturn, MethodeName)
            ElseIf TypeOf cmd.Command Is MySqlCommand Then
                If Database.Database.UsePooling Then Database.Database.Connection.RaiseExecuteStatement(MethodeName)
                ret = ExecNonQueryAsync(CType(cmd.Command, MySqlCommand), iReturn, MethodeName)
            Else
                Throw New ArgumentException("Unknown type of command object.")
            End If
        End If
        Return ret
    End Function

    Private Delegate Function ExecNonQueryDelegateODBC(cmd As Odbc.OdbcCommand, ByRef iReturn As Integer) As Boolean

    ''' <summary>
    ''' The ODBC non-query worker locks the shared connection object, like the scalar and reader
    ''' workers, and hands the row count back through EndInvoke.
    ''' </summary>
    Private Shared Function ExecNonQuery(cmd As Odbc.OdbcCommand, ByRef iReturn As Integer) As Boolean
        Zensavan.Write("(AsyncThreadID:" & Threading.Thread.CurrentThread.ManagedThreadId.ToString().PadLeft(3) & ") ")
        SyncLock cmd.Connection
            iReturn = cmd.ExecuteNonQuery
        End SyncLock
        Return True
    End Function

    ''' <summary>
    ''' Same ticket, retry and timeout loop as the ODBC scalar path, but iReturn carries the
    ''' affected-row count. Only InvalidOperationException triggers a reopen. Every other exception
    ''' goes to the general handler, which shows it on the last attempt only, and leaves iReturn at
    ''' -1.
    ''' </summary>
    Private Shared Function ExecNonQueryAsync(cmd As Odbc.OdbcCommand, ByRef iReturn As Integer, MethodeName As String) As Boolean
        Dim erg As Boolean = False
        Dim IsTimeout As Boolean = False

        Using t As WaitQueueTicket = SQ.CreateTicket(MethodeName)
            If t.State = TicketState.Running Then
                For i As Integer = RetryOnError To 1 Step -1
                    Zensavan.Write((MethodeName & "... ").PadRight(40, " ")) 'write immediately because of delay in output StopWatch.Elapsed
                    Dim sw As New Zensavan.StopWatch
                    sw.Start()
                    Try
                        Dim asyncMet As New ExecNonQueryDelegateODBC(AddressOf ExecNonQuery)
                        Dim ar As IAsyncResult = asyncMet.BeginInvoke(cmd, iReturn, Nothing, Nothing)

                        Dim f As frmWaiting = Nothing
                        Dim sec As Integer = 0
                        Dim startDT = Now
                        While Not ar.IsCompleted
                            Threading.Thread.Sleep(25)
                            Application.DoEvents()

                            sec = DateDiff(DateInterval.Second, startDT, Now).ToInt32()
                            Select Case sec
                                Case Is > cmd.CommandTimeout + 1
                                    IsTimeout = True
                                    Zensavan.WriteLine("timeout.", Zensavan.LineTypes.SQL)
                                    Exit While
                                Case Is >= ShowQueryBusyDialogSeconds
                                    If f Is Nothing Then
                                        f = New frmWaiting("Schreibe Datenbank... (" & sec & ")") With {.TopMost = True}
                                        f.Show()
                                    Else
                                        f.lblDescription.Text = "Schreibe Datenbank... (" & sec & ")"
                                    End If
                            End Select
                        End While
                        If f IsNot Nothing Then f.Dispose()

                        If IsTimeout = False Then
                            erg = asyncMet.EndInvoke(iReturn, ar)
                            ' Logs the affected-row count collected from EndInvoke. After a
                            ' failure the count is not logged, since this line is skipped.
                            Zensavan.WriteLine("done in " & sw.ElapsedSeconds(3) & " sec. (Rows >> " & iReturn & ")", Zensavan.LineTypes.SQL)
                        End If
                        Exit For
                    Catch ex As InvalidOperationException
                        Zensavan.WriteLine("SQL - Seems to be a connection lost!", Zensavan.LineTypes.SQL)
                        If Not ErrorReportIgnoredReports.Contains(MethodeName) Then
                            If i = 1 OrElse (Database.Database.DriverLoaded AndAlso Not ReopenIfClosedAsync(Database.Database.Connection, True)) Then
                                ShowMessage.ShowMessage.Exception(ex, "ODBC-Fehler bei Methode '" & MethodeName & "'. ")
                            End If
                        End If
                        iReturn = -1
                    Catch ex As Exception
                        If Not ErrorReportIgnoredReports.Contains(MethodeName) AndAlso i = 1 Then
                            ShowMessage.ShowMessage.Exception(ex, "Systemfehler bei Methode '" & MethodeName & "'. ")
                        End If
                        iReturn = -1
                    End Try
                Next
            End If
        End Using

        Return erg
    End Function

    Private Delegate Function ExecNonQueryDelegateNET(cmd As MySqlCommand, ByRef iReturn As Integer) As Boolean

    ''' <summary>
    ''' With pooling, MySqlHelper runs the statement on its own connection built from
    ''' cmd.Connection's string, using a copied parameter array. Without pooling, the worker locks
    ''' cmd.Connection. Both branches return True once the statement completes.
    ''' </summary>
    Private Shared Function ExecNonQuery(cmd As MySqlCommand, ByRef iReturn As Integer) As Boolean
        Zensavan.Write("(AsyncThreadID:" & Threading.Thread.CurrentThread.ManagedThreadId.ToString().PadLeft(3) & ") ")
        If Database.Database.UsePooling Then
            Dim lst As New List(Of MySqlParameter)
            For Each p As MySqlParameter In cmd.Parameters
                lst.Add(p)
            Next
            iReturn = MySqlHelper.ExecuteNonQuery(cmd.Connection.ConnectionString, cmd.CommandText, lst.ToArray())
        Else
            SyncLock cmd.Connection
                iReturn = cmd.ExecuteNonQuery
            End SyncLock
        End If
        Return True
    End Function

    ''' <summary>
    ''' Same split as the connector scalar path: one unqueued attempt with pooling, and ticketed
    ''' retries with a reopen after connection loss without it. iReturn becomes -1 after a handled
    ''' error and stays unchanged after a timeout.
    ''' </summary>
    Private Shared Function ExecNonQueryAsync(cmd As MySqlCommand, ByRef iReturn As Integer, MethodeName As String) As Boolean
        Dim erg As Boolean = False
        Dim IsTimeout As Boolean = False

        If Database.Database.UsePooling Then
            Dim sw As New Zensavan.StopWatch
            sw.Start()
            Zensavan.Write((MethodeName & "... ").PadRight(40, " ")) 'write immediately because of delay in output StopWatch.Elapsed
            Try
                Dim asyncMet As New ExecNonQueryDelegateNET(AddressOf ExecNonQuery)
                Dim ar As IAsyncResult = asyncMet.BeginInvoke(cmd, iReturn, Nothing, Nothing)

                Dim f As frmWaiting = Nothing
                Dim sec As Integer = 0
                Dim startDT = Now
                While Not ar.IsCompleted
                    Threading.Thread.Sleep(25)
                    Application.DoEvents()

                    sec = DateDiff(DateInterval.Second, startDT, Now).ToInt32()
                    Select Case sec
                        Case Is > cmd.CommandTimeout + 1
                            IsTimeout = True
                            Zensavan.WriteLine("timeout.", Zensavan.LineTypes.SQL)
                            Exit While
                        Case Is >= ShowQueryBusyDialogSeconds
                            If f Is Nothing Then
                                f = New frmWaiting("Schreibe Datenbank... (" & sec & ")") With {.TopMost = True}
                                f.Show()
                            Else
                                f.lblDescription.Text = "Schreibe Datenbank... (" & sec & ")"
                            End If
                    End Select
                End While
                If f IsNot Nothing Then f.Dispose()

                If IsTimeout = False Then
                    erg = asyncMet.EndInvoke(iReturn, ar)
                    Zensavan.WriteLine("done in " & sw.ElapsedSeconds(3) & " sec. (Rows >> " & iReturn & ")", Zensavan.LineTypes.SQL)
                End If
            Catch ex As InvalidOperationException
                Zensavan.WriteLine("SQL - Some operation error!", Zensavan.LineTypes.SQL)
                ' In the pooled branch, an InvalidOperationException is logged as an operation
                ' error and shown once, with no reopen and no retry.
                If Not ErrorReportIgnoredReports.Contains(MethodeName) AndAlso MethodeName <> "SetException" Then
                    ShowMessage.ShowMessage.Exception(ex, "MySqlNET-Fehler bei Methode '" & MethodeName & "'. ")
                End If
                iReturn = -1
            Catch ex As MySqlException When ex.Number = 1644
                Throw New MySqlSignalException(ex.Message, ex.Number.ToString(), ex)
            Catch ex As Exception
                If Not ErrorReportIgnoredReports.Contains(MethodeName) Then
                    ShowMessage.ShowMessage.Exception(ex, "Systemfehler bei Methode '" & MethodeName & "'. ")
                End If
                iReturn = -1
            End Try
        Else
            Using t As WaitQueueTicket = SQ.CreateTicket(MethodeName)
                If t.State = TicketState.Running Then
                    For i As Integer = RetryOnError To 1 Step -1
                        Zensavan.Write((MethodeName & "... ").PadRight(40, " ")) 'write immediately because of delay in output StopWatch.Elapsed
                        Dim sw As New Zensavan.StopWatch
                        sw.Start()
                        Try
                            Dim asyncMet As New ExecNonQueryDelegateNET(AddressOf ExecNonQuery)
                            Dim ar As IAsyncResult = asyncMet.BeginInvoke(cmd, iReturn, Nothing, Nothing)

                            Dim f As frmWaiting = Nothing
                            Dim sec As Integer = 0
                            Dim startDT = Now
                            While Not ar.IsCompleted
                                Threading.Thread.Sleep(25)
                                Application.DoEvents()

                                sec = DateDiff(DateInterval.Second, startDT, Now).ToInt32()
                                Select Case sec
                                    Case Is > cmd.CommandTimeout + 1
                                        IsTimeout = True
                                        Zensavan.WriteLine("timeout.", Zensavan.LineTypes.SQL)
                                        Exit While
                                    Case Is >= ShowQueryBusyDialogSeconds
                                        If f Is Nothing Then
                                            f = New frmWaiting("Schreibe Datenbank... (" & sec & ")") With {.TopMost = True}
                                            f.Show()
                                        Else
                                            f.lblDescription.Text = "Schreibe Datenbank... (" & sec & ")"
                                        End If
                                End Select
                            End While
                            If f IsNot Nothing Then f.Dispose()

                            If IsTimeout = False Then
                                erg = asyncMet.EndInvoke(iReturn, ar)
                                Zensavan.WriteLine("done in " & sw.ElapsedSeconds(3) & " sec. (Rows >> " & iReturn & ")", Zensavan.LineTypes.SQL)
                            End If
                            Exit For
                        Catch ex As InvalidOperationException
                            Zensavan.WriteLine("SQL - Seems to be a connection lost!", Zensavan.LineTypes.SQL)
                            If Not ErrorReportIgnoredReports.Contains(MethodeName) Then
                                ' When i = 2, a reopen of the global connection is tried before
                                ' the retry. When i = 1, the error is shown without a reopen.
                                If i = 1 OrElse (Database.Database.DriverLoaded AndAlso Not ReopenIfClosedAsync(Database.Database.Connection, True)) Then
                                    ShowMessage.ShowMessage.Exception(ex, "MySqlNET-Fehler bei Methode '" & MethodeName & "'. ")
                                End If
                            End If
                            iReturn = -1
                        Catch ex As MySqlException When ex.Number = 1644
                            Throw New MySqlSignalException(ex.Message, ex.Number.ToString(), ex)
                        Catch ex As Exception
                            If Not ErrorReportIgnoredReports.Contains(MethodeName) AndAlso i = 1 Then
                                ShowMessage.ShowMessage.Exception(ex, "Systemfehler bei Methode '" & MethodeName & "'. ")
                            End If
                            iReturn = -1
                        End Try
                    Next
                End If
            End Using
        End If

        Return erg
    End Function

#End Region

#Region "ExecReader"
    ''' <summary>
    ''' dt is filled in place, so the caller creates it with columns in the order of the result set.
    ''' Offline or unknown command types behave as in the scalar entry points: offline returns False
    ''' and an unknown type throws.
    ''' </summary>
    Public Shared Function ExecReaderAsync(cmd As Database.DBCommand, ByRef dt As DataTable, MethodeName As String) As Boolean
        Dim ret As Boolean = False
        If Not Database.Database.DriverLoaded Then
            ShowMessage.ShowMessage.Information("MySql-Treiber nicht initialisiert. Sie sind offline.", MessageImage.Exclamation)
            ret = False
        Else
            If TypeOf cmd.Command Is Odbc.OdbcCommand Then
                ret = ExecReaderAsync(CType(cmd.Command, Odbc.OdbcCommand), dt, MethodeName)
            ElseIf TypeOf cmd.Command Is MySqlCommand Then
                If Database.Database.UsePooling Then Database.Database.Connection.RaiseExecuteStatement(MethodeName)
                ret = ExecReaderAsync(CType(cmd.Command, MySqlCommand), dt, MethodeName)
            Else
                Throw New ArgumentException("Unknown type of command object.")
            End If
        End If
        Return ret
    End Function

    ''' <summary>
    ''' The DataTable travels ByRef through BeginInvoke and EndInvoke, but the worker fills the same
    ''' object the caller holds.
    ''' </summary>
    Private Delegate Function ExecReaderDelegateODBC(cmd As Odbc.OdbcCommand, ByRef dt As DataTable) As Boolean

    ''' <summary>
    ''' Precondition: dt has at least FieldCount columns in result order. Rows left from an earlier
    ''' attempt are cleared first, values are copied by position, and countrow indexes the rows
    ''' added here. Rows go straight into the caller's table object, so dt fills even before
    ''' EndInvoke hands the reference back.
    ''' </summary>
    Private Shared Function ExecReader(cmd As Odbc.OdbcCommand, ByRef dt As DataTable) As Boolean
        Zensavan.Write("(AsyncThreadID:" & Threading.Thread.CurrentThread.ManagedThreadId.ToString().PadLeft(3) & ") ")
        SyncLock cmd.Connection
            Using dr As Odbc.OdbcDataReader = cmd.ExecuteReader
                dt.Rows.Clear()
                If dr.HasRows Then
                    Dim countrow As Integer = 0
                    While dr.Read
                        dt.Rows.Add()
                        For i As Integer = 0 To dr.FieldCount - 1
                            dt.Rows(countrow).Item(i) = dr(i)
                        Next
                        countrow += 1
                    End While
                End If
                ' AcceptChanges marks the copied rows Unchanged, so the filled table reports no
                ' pending edits. It runs even when the query returns no rows.
                dt.AcceptChanges()
            End Using
        End SyncLock
        Return True
    End Function

    ''' <summary>
    ''' Unlike the scalar and non-query paths, no catch block changes dt. A failed attempt leaves
    ''' whatever rows the worker had added, and the next attempt's worker clears them. erg is False
    ''' after a failure or timeout even when dt holds rows, so the returned flag decides success.
    ''' </summary>
    Private Shared Function ExecReaderAsync(cmd As Odbc.OdbcCommand, ByRef dt As DataTable, MethodeName As String) As Boolean
        Dim erg As Boolean = False
        Dim IsTimeout As Boolean = False

        Using t As WaitQueueTicket = SQ.CreateTicket(MethodeName)
            If t.State = TicketState.Running Then
                For i As Integer = RetryOnError To 1 Step -1
                    Dim sw As New Zensavan.StopWatch
                    sw.Start()
                    Zensavan.Write((MethodeName & "... ").PadRight(40, " ")) 'write immediately because of delay in output StopWatch.Elapsed
                    Try
                        Dim asyncMet As New ExecReaderDelegateODBC(AddressOf ExecReader)
                        Dim ar As IAsyncResult = asyncMet.BeginInvoke(cmd, dt, Nothing, Nothing)

                        Dim f As frmWaiting = Nothing
                        Dim sec As Integer = 0
                        Dim startDT = Now
                        While Not ar.IsCompleted
                            Threading.Thread.Sleep(25)
                            Application.DoEvents()

                            sec = DateDiff(DateInterval.Second, startDT, Now).ToInt32()
                            Select Case sec
                                Case Is > cmd.CommandTimeout + 1
                                    IsTimeout = True
                                    Zensavan.WriteLine("timeout.", Zensavan.LineTypes.SQL)
                                    Exit While
                                Case Is >= ShowQueryBusyDialogSeconds
                                    If f Is Nothing Then
                                        f = New frmWaiting("Lese Datenbank... (" & sec & ")") With {.TopMost = True}
                                        f.Show()
                                    Else
                                        f.lblDescription.Text = "Lese Datenbank... (" & sec & ")"
                                    End If
                            End Select
                        End While
                        If f IsNot Nothing Then f.Dispose()

                        If IsTimeout = False Then
                            ' EndInvoke returns the same table reference that was passed in, and
                            ' the log then reports how many rows it holds.
                            erg = asyncMet.EndInvoke(dt, ar)
                            Zensavan.WriteLine("done in " & sw.ElapsedSeconds(3) & " sec. (Rows << " & dt.Rows.Count & ")", Zensavan.LineTypes.SQL)
                        End If
                        Exit For
                    Catch ex As InvalidOperationException
                        Zensavan.WriteLine("SQL - Seems to be a connection lost!", Zensavan.LineTypes.SQL)
                        If Not ErrorReportIgnoredReports.Contains(MethodeName) Then
                            If i = 1 OrElse (Database.Database.DriverLoaded AndAlso Not ReopenIfClosedAsync(Database.Database.Connection, True)) Then
                                ShowMessage.ShowMessage.Exception(ex, "ODBC-Fehler bei Methode '" & MethodeName & "'. ")
                            End If
                        End If
                    Catch ex As Exception
                        If Not ErrorReportIgnoredReports.Contains(MethodeName) AndAlso i = 1 Then
                            ShowMessage.ShowMessage.Exception(ex, "Systemfehler bei Methode '" & MethodeName & "'. ")
                        End If
                    End Try
                Next
            End If
        End Using

        Return erg
    End Function

    Private Delegate Function ExecReaderDelegateNET(cmd As MySqlCommand, ByRef dt As DataTable) As Boolean

    ''' <summary>
    ''' The pooled branch leaves existing rows in place and writes values by position starting at
    ''' row index 0, so callers pass an empty table with matching columns. The non-pooled branch
    ''' clears dt under the connection lock before copying. Both branches call AcceptChanges on the
    ''' result.
    ''' </summary>
    Private Shared Function ExecReader(cmd As MySqlCommand, ByRef dt As DataTable) As Boolean
        Zensavan.Write("(AsyncThreadID:" & Threading.Thread.CurrentThread.ManagedThreadId.ToString().PadLeft(3) & ") ")
        If Database.Database.UsePooling Then
            Dim lst As New List(Of MySqlParameter)
            For Each p As MySqlParameter In cmd.Parameters
                lst.Add(p)
            Next
            ' MySqlHelper opens its own connection from the string for this reader. The Using
            ' block disposes the reader once every row has been copied.
            Using dr As MySqlDataReader = MySqlHelper.ExecuteReader(cmd.Connection.ConnectionString, cmd.CommandText, lst.ToArray())
                If dr.HasRows Then
                    Dim countrow As Integer = 0
                    While dr.Read()
                        dt.Rows.Add()
                        For i As Integer = 0 To dr.FieldCount - 1
                            dt.Rows(countrow).Item(i) = dr(i)
                        Next
                        countrow += 1
                    End While
                End If
                dt.AcceptChanges()
            End Using
            Return True
        Else
            SyncLock cmd.Connection
                Using dr As MySqlDataReader = cmd.ExecuteReader
                    dt.Rows.Clear()
                    If dr.HasRows Then
                        Dim countrow As Integer = 0
                        While dr.Read
                            dt.Rows.Add()
                            For i As Integer = 0 To dr.FieldCount - 1
                                dt.Rows(countrow).Item(i) = dr(i)
                            Next
                            countrow += 1
                        End While
                    End If
                    dt.AcceptChanges()
                End Using
            End SyncLock
        End If
        Return True
    End Function

    ''' <summary>
    ''' One unqueued attempt with pooling, and ticketed retries without pooling. As on the ODBC
    ''' side, failures never clear dt, so the returned flag, not dt.Rows.Count, tells whether the
    ''' read completed.
    ''' </summary>
    Private Shared Function ExecReaderAsync(cmd As MySqlCommand, ByRef dt As DataTable, MethodeName As String) As Boolean
        Dim erg As Boolean = False
        Dim IsTimeout As Boolean = False

        If Database.Database.UsePooling Then
            Dim sw As New Zensavan.StopWatch
            sw.Start()
            Zensavan.Write((MethodeName & "... ").PadRight(40, " ")) 'write immediately because of delay in output StopWatch.Elapsed
            Try
                Dim asyncMet As New ExecReaderDelegateNET(AddressOf ExecReader)
                Dim ar As IAsyncResult = asyncMet.BeginInvoke(cmd, dt, Nothing, Nothing)

                Dim f As frmWaiting = Nothing
                Dim sec As Integer = 0
                Dim startDT = Now
                While Not ar.IsCompleted
                    Threading.Thread.Sleep(25)
                    Application.DoEvents()

                    sec = DateDiff(DateInterval.Second, startDT, Now).ToInt32()
                    Select Case sec
                        Case Is > cmd.CommandTimeout + 1
                            IsTimeout = True
                            Zensavan.WriteLine("timeout.", Zensavan.LineTypes.SQL)
                            Exit While
                        Case Is >= ShowQueryBusyDialogSeconds
                            If f Is Nothing Then
                                f = New frmWaiting("Lese Datenbank... (" & sec & ")") With {.TopMost = True}
                                f.Show()
                            Else
                                f.lblDescription.Text = "Lese Datenbank... (" & sec & ")"
                            End If
                    End Select
                End While
                If f IsNot Nothing Then f.Dispose()

                If IsTimeout = False Then
                    erg = asyncMet.EndInvoke(dt, ar)
                    Zensavan.WriteLine("done in " & sw.ElapsedSeconds(3) & " sec. (Rows << " & dt.Rows.Count & ")", Zensavan.LineTypes.SQL)
                End If
            Catch ex As InvalidOperationException
                Zensavan.WriteLine("SQL - Seems to be a connection lost!", Zensavan.LineTypes.SQL)
                If Not ErrorReportIgnoredReports.Contains(MethodeName) Then
                    ShowMessage.ShowMessage.Exception(ex, "MySqlNET-Fehler bei Methode '" & MethodeName & "'. ")
                End If
            Catch ex As Exception
                If Not ErrorReportIgnoredReports.Contains(MethodeName) Then
                    ShowMessage.ShowMessage.Exception(ex, "Systemfehler bei Methode '" & MethodeName & "'. ")
                End If
            End Try
        Else
            Using t As WaitQueueTicket = SQ.CreateTicket(MethodeName)
                If t.State = TicketState.Running Then
                    ' Each retry clears dt inside the non-pooled worker, so rows from a failed
                    ' attempt are not kept alongside the new ones.
                    For i As Integer = RetryOnError To 1 Step -1
                        Dim sw As New Zensavan.StopWatch
                        sw.Start()
                        Zensavan.Write((MethodeName & "... ").PadRight(40, " ")) 'write immediately because of delay in output StopWatch.Elapsed
                        Try
                            Dim asyncMet As New ExecReaderDelegateNET(AddressOf ExecReader)
                            Dim ar As IAsyncResult = asyncMet.BeginInvoke(cmd, dt, Nothing, Nothing)

                            Dim f As frmWaiting = Nothing
                            Dim sec As Integer = 0
                            Dim startDT = Now
                            While Not ar.IsCompleted
                                Threading.Thread.Sleep(25)
                                Application.DoEvents()

                                sec = DateDiff(DateInterval.Second, startDT, Now).ToInt32()
                                Select Case sec
                                    Case Is > cmd.CommandTimeout + 1
                                        IsTimeout = True
                                        Zensavan.WriteLine("timeout.", Zensavan.LineTypes.SQL)
                                        Exit While
                                    Case Is >= ShowQueryBusyDialogSeconds
                                        If f Is Nothing Then
                                            f = New frmWaiting("Lese Datenbank... (" & sec & ")") With {.TopMost = True}
                                            f.Show()
                                        Else
                                            f.lblDescription.Text = "Lese Datenbank... (" & sec & ")"
                                        End If
                                End Select
                            End While
                            If f IsNot Nothing Then f.Dispose()

                            If IsTimeout = False Then
                                erg = asyncMet.EndInvoke(dt, ar)
                                Zensavan.WriteLine("done in " & sw.ElapsedSeconds(3) & " sec. (Rows << " & dt.Rows.Count & ")", Zensavan.LineTypes.SQL)
                            End If
                            Exit For
                        Catch ex As InvalidOperationException
                            Zensavan.WriteLine("SQL - Seems to be a connection lost!", Zensavan.LineTypes.SQL)
                            If Not ErrorReportIgnoredReports.Contains(MethodeName) Then
                                ' When i = 2, the global connection is reopened before the retry,
                                ' and the error is shown only if that fails. When i = 1, the error
                                ' is shown directly.
                                If i = 1 OrElse (Database.Database.DriverLoaded AndAlso Not ReopenIfClosedAsync(Database.Database.Connection, True)) Then
                                    ShowMessage.ShowMessage.Exception(ex, "MySqlNET-Fehler bei Methode '" & MethodeName & "'. ")
                                End If
                            End If
                        Catch ex As Exception
                            If Not ErrorReportIgnoredReports.Contains(MethodeName) AndAlso i = 1 Then
                                ShowMessage.ShowMessage.Exception(ex, "Systemfehler bei Methode '" & MethodeName & "'. ")
                            End If
                        End Try
                    Next
                End If
            End Using
        End If

        Return erg
    End Function

#End Region

#Region "Properties"
    ''' <summary>
    ''' A single shared WaitQueue instance. Every non-pooled command in the process draws its ticket
    ''' from it through CreateTicket before touching the connection.
    ''' </summary>
    Public Shared WithEvents SQ As New WaitQueue

#End Region

End Class
