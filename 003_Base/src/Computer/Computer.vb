Imports Microsoft.Win32

Namespace Computer
    ''' <summary>
    ''' Facts about this machine, as stored with sessions and terminal logins.
    ''' </summary>
    Public Module Computer
        Public Function Name() As String
            Return Environment.MachineName
        End Function

        Public Function IsRunAsAdmin() As Boolean
            Dim principal As New Security.Principal.WindowsPrincipal(Security.Principal.WindowsIdentity.GetCurrent())
            Return principal.IsInRole(Security.Principal.WindowsBuiltInRole.Administrator)
        End Function

        ''' <summary>
        ''' The processor's name from the registry; on systems without it, from /proc/cpuinfo.
        ''' </summary>
        Public Function Processor() As String
            Dim value As Object = Registry.GetValue("HKEY_LOCAL_MACHINE\HARDWARE\DESCRIPTION\System\CentralProcessor\0", "ProcessorNameString", Nothing)
            If value IsNot Nothing Then Return value.ToString.Trim
            If IO.File.Exists("/proc/cpuinfo") Then
                For Each line In IO.File.ReadLines("/proc/cpuinfo")
                    If line.StartsWith("model name") Then Return line.Substring(line.IndexOf(":"c) + 1).Trim
                Next
            End If
            Return If(Environment.GetEnvironmentVariable("PROCESSOR_IDENTIFIER"), String.Empty)
        End Function

        ''' <summary>
        ''' Size of the primary screen, e.g. "1920x1080".
        ''' </summary>
        Public Function ScreenResolution() As String
            Dim b = Screen.PrimaryScreen.Bounds
            Return b.Width & "x" & b.Height
        End Function

        Public Function OSVersion() As String
            Return Environment.OSVersion.VersionString
        End Function

        ''' <summary>
        ''' First IPv4 address of this host other than loopback; loopback when there is none.
        ''' </summary>
        Public Function LocalIP() As Net.IPAddress
            For Each ip In Net.Dns.GetHostAddresses(Net.Dns.GetHostName())
                If ip.AddressFamily = Net.Sockets.AddressFamily.InterNetwork AndAlso Not Net.IPAddress.IsLoopback(ip) Then Return ip
            Next
            Return Net.IPAddress.Loopback
        End Function

        ''' <summary>
        ''' Installed .NET Framework versions as listed under NDP in the registry, e.g. "v4 (4.8.09032)".
        ''' </summary>
        Public Function GetNETVersionFromRegistry() As List(Of String)
            Dim versions As New List(Of String)
            Using ndp = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\")
                If ndp Is Nothing Then Return versions
                For Each keyName In ndp.GetSubKeyNames()
                    If Not keyName.StartsWith("v") Then Continue For
                    Using key = ndp.OpenSubKey(keyName)
                        Dim version = key.GetValue("Version")
                        If version Is Nothing Then
                            ' v4 keeps its versions in the subkeys Full and Client.
                            Using full = key.OpenSubKey("Full")
                                If full IsNot Nothing Then version = full.GetValue("Version")
                            End Using
                        End If
                        versions.Add(If(version Is Nothing, keyName, keyName & " (" & version.ToString & ")"))
                    End Using
                Next
            End Using
            Return versions
        End Function
    End Module
End Namespace
