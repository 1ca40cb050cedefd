''' <summary>
''' Tells a terminal services (remote desktop) session apart from a local one; settings per
''' computer then follow the client's name.
''' </summary>
Public Module SessionHelper
    Public Function IsWTSSession() As Boolean
        Return SystemInformation.TerminalServerSession
    End Function

    ''' <summary>
    ''' Name of the remote desktop client, empty outside such a session.
    ''' </summary>
    Public Function GetWTSClientName() As String
        Return If(Environment.GetEnvironmentVariable("CLIENTNAME"), String.Empty)
    End Function

    ''' <summary>
    ''' The client's name in a terminal services session, else this machine's name.
    ''' </summary>
    Public Function ComputerName() As String
        If IsWTSSession() AndAlso GetWTSClientName().Length > 0 Then Return GetWTSClientName()
        Return Environment.MachineName
    End Function
End Module
