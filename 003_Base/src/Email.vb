Imports System.Net.Mail

''' <summary>
''' Mail goes out through SmtpClient, whose server, port and credentials come from the program's
''' .config file (system.net/mailSettings/smtp).
''' </summary>
Public Module Email
    ''' <summary>
    ''' Hooks Web.Security's certificate check into SSL connections (SMTP, FTP, HTTPS): a server
    ''' certificate that is not valid is accepted only when the user confirms it.
    ''' </summary>
    Public Sub SetCallBack()
        Web.Security.SetDefaultServerCertificateValidationCallback(New String() {})
    End Sub

    Public Sub SendMail(Message As MailMessage)
        SetCallBack()
        Using client As New SmtpClient()
            client.Send(Message)
        End Using
    End Sub
End Module
