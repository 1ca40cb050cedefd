' Storage state of a message, from normal 0 through archived 1 to deleted 2, each with a German
' label.
Namespace Mails
Public Enum MailTypes
    <System.ComponentModel.Description("Nachricht ist normal vorhanden.")> Undeleted = 0
    <System.ComponentModel.Description("Nachricht ist archiviert.")> Archived = 1
    <System.ComponentModel.Description("Nachricht ist gelöscht.")> Deleted = 2
End Enum
End Namespace
