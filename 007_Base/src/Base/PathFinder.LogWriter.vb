Namespace Base
    Partial Public Class PathFinder

        ' The log files lie in a folder of the user's application data, named after the program.
        Shared Sub New()
            _appPrefix = IO.Path.GetFileNameWithoutExtension(Application.ExecutablePath)
            _logPath = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), _appPrefix, "Logs")
            _maxLogSize = 1024 * 1024
            _truncationSize = 512 * 1024
            _maxArchiveAge = TimeSpan.FromDays(30)
            _logEncoding = System.Text.Encoding.UTF8
        End Sub

        ''' <summary>
        ''' appends one time-stamped line to the log file. A file grown past _maxLogSize is moved
        ''' to an archive copy and keeps only its last _truncationSize bytes; archives older than
        ''' _maxArchiveAge are deleted.
        ''' </summary>
        Private Shared Sub WriteToLog(ByVal fileName As String, ByVal message As String, ByVal addNewLine As Boolean)
            Try
                IO.Directory.CreateDirectory(_logPath)
                Dim file As String = IO.Path.Combine(_logPath, _appPrefix & "_" & fileName)

                If IO.File.Exists(file) AndAlso New IO.FileInfo(file).Length > _maxLogSize Then
                    Dim content() As Byte = IO.File.ReadAllBytes(file)
                    IO.File.Move(file, file & "." & DateTime.Now.ToString("yyyyMMddHHmmss") & ".bak")
                    Using stream As New IO.FileStream(file, IO.FileMode.Create)
                        stream.Write(content, content.Length - _truncationSize, _truncationSize)
                    End Using
                End If
                For Each archive As String In IO.Directory.GetFiles(_logPath, "*.bak")
                    If DateTime.Now - IO.File.GetLastWriteTime(archive) > _maxArchiveAge Then IO.File.Delete(archive)
                Next

                IO.File.AppendAllText(file, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & If(addNewLine, Environment.NewLine, String.Empty), _logEncoding)
            Catch ex As Exception
                System.Diagnostics.Trace.TraceError(ex.Message)
            End Try
        End Sub

    End Class
End Namespace
