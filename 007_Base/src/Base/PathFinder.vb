Namespace Base
    Partial Public Class PathFinder
        'These values are only used as a base to get the path to the application directory/data directory
        'In some advanced cases these paths may or may not be able to be used as base, so for debug
        'reasons they are available thru this class here.

        Protected Friend Shared _logPath As String
        Protected Friend Shared _appPrefix As String
        Protected Friend Shared _maxLogSize As Integer
        Protected Friend Shared _truncationSize As Integer
        Protected Friend Shared _maxArchiveAge As TimeSpan
        Protected Friend Shared _logEncoding As System.Text.Encoding

        ''' <summary>
        ''' writes uncatched application exceptions to the fatal log file,
        ''' and shows a similiar dialog as the built in error form dialog.
        ''' It allows a continue on error condition.
        ''' 
        ''' Use AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf PathFinder.UnhandledException_Catcher 
        ''' on your static Main() method to set this as top level error handler.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Public Shared Sub UnhandledException_Catcher(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
            'under .NET 2.0 this would be no longer necessary, but we wouldn't have the option to show our own error dialog then
            FatalException(TryCast(e.ExceptionObject, Exception))
        End Sub

        ''' <summary>
        ''' writes exceptions to the fatal log file,
        ''' and shows a similiar dialog as the built in error form dialog.
        ''' It allows a continue on error condition.
        ''' </summary>
        ''' <param name="ex">the exception to log</param>
        ''' <param name="showDialog">if we should really display a message dialog or just log the exception</param>
        ''' <remarks></remarks>
        Public Shared Sub FatalException(ByVal ex As Exception, Optional ByVal showDialog As Boolean = True)
            Dim exText As String = String.Empty

            exText &= System.Windows.Forms.Application.ProductName & " " & New Version(System.Windows.Forms.Application.ProductVersion).ToString(3) & System.Environment.NewLine
            exText &= ex.GetType.ToString & System.Environment.NewLine
            exText &= PathFinder.GetExceptionText(ex)
            exText &= System.Environment.NewLine & System.Environment.NewLine

            ' The text is logged before the dialog, so it is kept even if the user kills the
            ' process.
            PathFinder.Fatal(exText, True, False)

            If showDialog Then
                ' The dialog is modal and blocks a calling script until someone answers it. When
                ' called from UnhandledException, the runtime still ends the process after the
                ' handler returns.
                Using errdialog As New System.Windows.Forms.ThreadExceptionDialog(ex)
                    Select Case errdialog.ShowDialog()
                        Case System.Windows.Forms.DialogResult.OK
                            'do nothing? at this point we're alien anyway
                        Case System.Windows.Forms.DialogResult.Abort
                            'terminate application
                            Call PathFinder.Information("User terminated application after exception...")

                            ' Kill ends the process at once without running pending Finally
                            ' blocks. The log line above is written first for that reason.
                            System.Diagnostics.Process.GetCurrentProcess.Kill()
                        Case System.Windows.Forms.DialogResult.Cancel
                            'ignore error
                            Call PathFinder.Information("User acknowledged exception...")
                    End Select
                End Using
            End If
        End Sub

        ''' <summary>
        ''' writes the message text to the fatal.log file
        ''' </summary>
        ''' <param name="message">the message to log</param>
        ''' <param name="addNewLine">if true, terminates the string with a new line</param>
        ''' <remarks></remarks>
        Public Shared Sub Fatal(ByVal message As String, Optional ByVal addNewLine As Boolean = True, Optional ByVal doNotEmitTrace As Boolean = False)
            ' The trace goes out before the file write, so it is emitted even if writing the file
            ' fails.
            If Not doNotEmitTrace Then System.Diagnostics.Trace.TraceError(message)
            Call WriteToLog("fatal.log", message, addNewLine)
        End Sub

        ''' <summary>
        ''' writes the message text to the information.log file
        ''' </summary>
        ''' <param name="message">the message to log</param>
        ''' <param name="addNewLine">if true, terminates the string with a new line</param>
        ''' <remarks></remarks>
        Public Shared Sub Information(ByVal message As String, Optional ByVal addNewLine As Boolean = True, Optional ByVal doNotEmitTrace As Boolean = False)
            If Not doNotEmitTrace Then System.Diagnostics.Trace.TraceInformation(message)
            Call WriteToLog("information.log", message, addNewLine)
        End Sub

        ''' <summary>
        ''' returns the full text of an exception and all of it's inner exceptions
        ''' </summary>
        ''' <param name="ex">the exception to display as string</param>
        ''' <returns>multi line text of the exception.</returns>
        ''' <remarks>
        ''' Typically written like:
        ''' Exception message
        ''' stack trace
        ''' 
        ''' Exception message
        ''' stack trace
        ''' </remarks>
        Public Shared Function GetExceptionText(ByVal ex As Exception) As String
            ' The recursion ends on Nothing, so the text always closes with "No further details
            ' available...". A Nothing exception gives only that line.
            Return If(ex Is Nothing, "No further details available..." & System.Environment.NewLine, ex.Message & System.Environment.NewLine & ex.StackTrace & System.Environment.NewLine & System.Environment.NewLine & GetExceptionText(ex.InnerException))
        End Function

    End Class
End Namespace
