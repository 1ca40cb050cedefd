Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.CompilerServices

''' <summary>
''' One stand-in server of stubs/servers/standins.py for one test, as a child process on 127.0.0.1:
''' "update", "sms", "smtp" or "ftp" (this one on the Debian package python3-pyftpdlib). It gets a
''' folder of its own (release file, served Files, stored Out) and stops on Dispose.
''' </summary>
Friend NotInheritable Class StandIn
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "standin-" & Path.GetRandomFileName())
    Public ReadOnly Port As Integer
    Private ReadOnly proc As Process
    Private ReadOnly log As New Text.StringBuilder

    ''' <param name="port">0: a free port.</param>
    ''' <param name="extra">Further options of standins.py (--sms-login, --ftp-login).</param>
    Public Sub New(kind As String, Optional port As Integer = 0, Optional extra As String = "")
        If port = 0 Then
            Dim l As New TcpListener(IPAddress.Loopback, 0)
            l.Start() : port = CType(l.LocalEndpoint, IPEndPoint).Port : l.Stop()
        End If
        Me.Port = port
        Directory.CreateDirectory(Files) : Directory.CreateDirectory(Out)
        Dim args = $"""{Script()}"" --update 0 --sms 0 --smtp 0 --{kind} {port} --release ""{Folder}/release.ini"" --files ""{Files}"" --out ""{Out}"" --stdin {extra}"
        ' Debian's python3 has the packaged modules (pyftpdlib); any python3 has the standard library.
        Dim python = If(File.Exists("/usr/bin/python3"), "/usr/bin/python3", "python3")
        ' With --stdin the stand-in ends with this process, even when Dispose is never reached.
        proc = Process.Start(New ProcessStartInfo(python, args) With {.UseShellExecute = False,
            .RedirectStandardInput = True, .RedirectStandardOutput = True, .RedirectStandardError = True})
        AddHandler proc.OutputDataReceived, AddressOf Logged
        AddHandler proc.ErrorDataReceived, AddressOf Logged
        proc.BeginOutputReadLine() : proc.BeginErrorReadLine()
        For i = 1 To 100
            If proc.HasExited Then Exit For
            Try
                Using c As New TcpClient
                    c.Connect(IPAddress.Loopback, port)
                End Using
                Return
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Dispose()
        Throw New InvalidOperationException($"Stand-in {kind} startet nicht: {log}")
    End Sub

    Private Sub Logged(sender As Object, e As DataReceivedEventArgs)
        SyncLock log
            log.AppendLine(e.Data)
        End SyncLock
    End Sub

    Public ReadOnly Property Url As String
        Get
            Return "http://127.0.0.1:" & Port
        End Get
    End Property

    ''' <summary>Served by the update and the FTP stand-in.</summary>
    Public ReadOnly Property Files As String
        Get
            Return Path.Combine(Folder, "files")
        End Get
    End Property

    ''' <summary>What the SMS and SMTP stand-ins stored: sms.log, mail/NNNN.eml.</summary>
    Public ReadOnly Property Out As String
        Get
            Return Path.Combine(Folder, "out")
        End Get
    End Property

    ''' <summary>The [release] lines the update stand-in answers with from now on.</summary>
    Public Sub SetRelease(ParamArray lines As String())
        File.WriteAllLines(Path.Combine(Folder, "release.ini"), {"[release]"}.Concat(lines))
    End Sub

    Private Shared Function Script(<CallerFilePath> Optional here As String = "") As String
        Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(here), "..", "..", "stubs", "servers", "standins.py"))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not proc.HasExited Then proc.Kill()
        proc.WaitForExit()
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
