' Waits for, kills, restarts or delays the start of a named process from the console. Main turns
' the command line into Argument pairs via Base.Helper.ParseArguments and copies them into local
' settings. It then takes one path: -w only sleeps; -s with -p sleeps and then starts the process;
' -p alone waits for each running instance to exit, with -k killing stragglers and -r starting an
' executable afterwards.
Namespace WaitFor
    Module WaitFor_Main

        Public Sub Main()
            ' Registered before parsing so that a bad -t or -w number, or a failed start in the
            ' delayed-start branch, reaches PathFinder's fatal log and error dialog.
            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf Base.PathFinder.UnhandledException_Catcher

            Dim killProcess As Boolean = False
            Dim processName As String = String.Empty
            ' Milliseconds, default 15000; -t and -w both set it, so whichever comes last wins.
            Dim timeOut As Integer = 15 * 1000
            Dim verbose As Boolean = False
            Dim justWait As Boolean = False
            Dim dontStart As Boolean = False
            Dim killDoesntWork As Boolean = False
            Dim fullRestartPath As String = String.Empty

            ' The first element is the program path, which the parser turns into entries such as
            ' {exe} or Value0 that no case below matches, so it is ignored; an option given twice
            ' overwrites the earlier setting.
            For Each parameter As Base.Argument In Base.Helper.ParseArguments(Environment.GetCommandLineArgs())
                ' A switch without a value arrives with the value "True", e.g. --kill gives
                ' ("kill", "True"), while --process=calc.exe gives ("process", "calc.exe").
                Select Case parameter.Name
                    Case "h", "help"
                        Console.WriteLine("WaitFor.exe [options]")
                        Console.WriteLine("Example: WaitFor.exe -pcalc.exe -k")
                        Console.WriteLine("         WaitFor.exe -pnotepad.exe -t5000 -fnotepad.exe -r")
                        Console.WriteLine("         WaitFor.exe -scalc.exe")
                        Console.WriteLine("         WaitFor.exe -w5000")
                        Console.WriteLine("")
                        Console.WriteLine("-f, --fullpath   If -r is specified, start this executable.")
                        Console.WriteLine("-k, --kill       If the process fails to exit on time, kill it.")
                        Console.WriteLine("-p, --process    The name of the process.")
                        Console.WriteLine("-r, --restart    Start the via -f given executable.")
                        Console.WriteLine("-s, --start      Only start the via -p given process/executable.")
                        Console.WriteLine("-t, --timeout    Wait for x ms before for the process to terminate itself.")
                        Console.WriteLine("-v, --verbose    Plaudertasche.")
                        Console.WriteLine("-w, --wait       Wait for the given amount of time, do nothing.")
                        Return

                    Case "f", "fullpath"
                        fullRestartPath = parameter.Value

                    Case "k", "kill"
                        killProcess = True

                    Case "p", "process"
                        processName = parameter.Value

                    Case "r", "restart"
                        killDoesntWork = True

                    Case "s", "start"
                        dontStart = True

                    Case "t", "timeout"
                        ' A non-numeric value, including the "True" of a bare --timeout, makes
                        ' Convert.ToInt32 throw a FormatException.
                        timeOut = Convert.ToInt32(parameter.Value)

                    Case "v", "verbose"
                        verbose = True

                    Case "w", "wait"
                        justWait = True
                        ' With justWait set, every option except -v is ignored and this value is
                        ' only a sleep time.
                        timeOut = Convert.ToInt32(parameter.Value)
                End Select
            Next

            ' Without -w and without a process name, the program ends without doing or printing
            ' anything.
            If Not justWait Then
                If Not String.IsNullOrEmpty(processName) Then
                    ' dontStart, set by -s, selects the sleep-then-start branch below instead of
                    ' waiting on running instances.
                    If Not dontStart Then
                        If verbose Then Console.WriteLine("looking for {0}...", processName)

                        ' GetProcessesByName matches the name without its extension, so it is
                        ' looked up without one. When nothing matches, the loop is skipped but -r
                        ' still starts the executable.
                        Dim processes() As Process = Process.GetProcessesByName(IO.Path.GetFileNameWithoutExtension(processName))
                        For Each runningProcess As Process In processes
                            If verbose Then Console.WriteLine("Waiting for {0}...", runningProcess.ProcessName)

                            ' Each instance gets the full timeout in turn. Example: 3 instances at
                            ' 15000 ms can block for up to 45 s. HasExited is polled because
                            ' Mono's WaitForExit returns at once for a process it did not start.
                            If Threading.SpinWait.SpinUntil(Function() runningProcess.HasExited, timeOut) Then
                                If verbose Then Console.WriteLine("{0} terminated itself...", runningProcess.ProcessName)

                            Else
                                ' Printed even without -v.
                                Console.WriteLine("WARNING! Process {0} did not terminate within the given time!", runningProcess.ProcessName)
                                'try to kill it after the timeout
                                If killProcess Then
                                    If verbose Then Console.WriteLine("Killing {0}...", runningProcess.ProcessName)
                                    ' Kill returns before the process is gone, so HasExited is
                                    ' polled again. Kill throws if access is denied or the process
                                    ' already ended.
                                    runningProcess.Kill()
                                    ' The post-kill wait reuses timeOut, so with -k one instance
                                    ' can block for up to twice the timeout, e.g. 30 s at the
                                    ' default 15000 ms.
                                    If Threading.SpinWait.SpinUntil(Function() runningProcess.HasExited, timeOut) Then
                                        If verbose Then Console.WriteLine("{0} successfully killed...", runningProcess.ProcessName)
                                    Else
                                        If verbose Then Console.WriteLine("Failed to kill {0}...", runningProcess.ProcessName)
                                    End If
                                End If
                            End If
                        Next

                        ' The restart runs after all instances were handled, whether they exited,
                        ' were killed or survived a failed kill.
                        If killDoesntWork Then
                            Dim executable As String = String.Empty
                            'we want to restart the process
                            If Not String.IsNullOrEmpty(fullRestartPath) Then
                                'we got a new executable to start
                                executable = fullRestartPath
                            Else
                                ' Falls back to the -p name as given, extension included, unlike
                                ' the lookup above.
                                executable = processName
                                'and that's it, just try to start our killed process
                            End If

                            If verbose Then Console.Write("Trying to restart {0}...", executable)
                            ' A start failure is swallowed and reported only with -v.
                            Try
                                Process.Start(executable)
                                If verbose Then Console.WriteLine("SUCCESS")
                            Catch ex As Exception
                                If verbose Then Console.WriteLine("FAILED")
                            End Try
                        End If

                    Else
                        If verbose Then Console.WriteLine("Waiting for {0:N0} ms...", timeOut)
                        Threading.Thread.Sleep(timeOut)
                        If verbose Then Console.WriteLine("Starting {0}...", processName)
                        ' Unlike the restart path, a failure here is not caught and goes to the
                        ' unhandled-exception handler.
                        Process.Start(processName)
                    End If
                End If

            Else
                If verbose Then Console.WriteLine("Waiting for {0:N0} ms...", timeOut)
                ' Thread.Sleep and SpinUntil treat -1 as infinite; any other negative timeout
                ' throws ArgumentOutOfRangeException.
                Threading.Thread.Sleep(timeOut)
            End If
        End Sub

    End Module
End Namespace
