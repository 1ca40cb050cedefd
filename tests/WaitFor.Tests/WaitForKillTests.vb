Imports System.Diagnostics
Imports System.IO
Imports Xunit

Public Class WaitForKillTests

    ' The tool's job: a process is waited for; one that outlives the timeout is killed, and -v says
    ' which of the two happened.
    <Theory>
    <InlineData("60", "wfsleeper successfully killed")>
    <InlineData("1", "wfsleeper terminated itself")>
    <InlineData("60", "wfsleeper successfully killed", "wfsleeper.exe")>
    Public Sub WaitsForTheProcessAndKillsItAfterTheTimeout(seconds As String, expected As String, Optional processArg As String = "wfsleeper")
        ' A copy of sleep under its own name, so that no other sleep on the machine is touched.
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
        File.Copy("/bin/sleep", Path.Combine(dir, "wfsleeper"))
        Process.Start("chmod", "+x " & Path.Combine(dir, "wfsleeper")).WaitForExit()
        Dim sleeper = Process.Start(Path.Combine(dir, "wfsleeper"), seconds)
        Try
            Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WaitFor.exe")
            Dim info As New ProcessStartInfo("mono", """" & exe & """ --process=" & processArg & " --timeout=2000 --kill --verbose") With {
                .UseShellExecute = False, .RedirectStandardOutput = True}
            Dim output As String
            Using tool = Process.Start(info)
                output = tool.StandardOutput.ReadToEnd()
                tool.WaitForExit()
            End Using
            Assert.Contains(expected, output)
            Assert.True(sleeper.HasExited)
        Finally
            If Not sleeper.HasExited Then sleeper.Kill()
            Directory.Delete(dir, True)
        End Try
    End Sub

End Class
