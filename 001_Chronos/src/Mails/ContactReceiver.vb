Namespace Mails
''' <summary>
''' A receiver of a mail (or its sender) by employee id and name.
''' </summary>
Public Class ContactReceiver
    Public Property UserId As Integer
    Public Property Vorname As String
    Public Property Nachname As String

    ''' <summary>
    ''' All receivers of a mail, as GetMailReceivers lists them.
    ''' </summary>
    Public Shared Function GetList(MailID As Integer) As List(Of ContactReceiver)
        Return Query.Mail.mdlQuery_Mail.GetMailReceivers(MailID).Rows.Cast(Of DataRow).Select(
            Function(r) New ContactReceiver With {
                .UserId = CInt(r(Query.Mail.mdlQuery_Mail.enGetMailReceivers.MitarbeiterID)),
                .Vorname = r(Query.Mail.mdlQuery_Mail.enGetMailReceivers.Vorname).ToString,
                .Nachname = r(Query.Mail.mdlQuery_Mail.enGetMailReceivers.Nachname).ToString}).ToList
    End Function
End Class
End Namespace
