Imports System.Net.NetworkInformation

Namespace Web
    Public Module Web
        ''' <summary>
        ''' True when the host answers an ICMP echo within Timeout milliseconds.
        ''' </summary>
        Public Function Ping(Host As String, Optional Timeout As Integer = 2000) As Boolean
            Try
                Using p As New Ping
                    Return p.Send(Host, Timeout).Status = IPStatus.Success
                End Using
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' True when any network interface other than loopback or tunnel is up.
        ''' </summary>
        Public Function CheckInternetConnection() As Boolean
            Return NetworkInterface.GetIsNetworkAvailable()
        End Function
    End Module
End Namespace
