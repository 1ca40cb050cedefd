' Mailbox direction, outbox 0 and inbox 1, with German display labels.
Namespace Mails
Public Enum MailBoxTypes
    <System.ComponentModel.Description("Postausgang")> Outbox = 0
    <System.ComponentModel.Description("Posteingang")> Inbox = 1
End Enum
End Namespace
