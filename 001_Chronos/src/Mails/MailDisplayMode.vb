' Mode in which a mail is shown, where -1 means not set.
Namespace Mails

Public Enum MailDisplayMode
    NotSet = -1
    Neu = 0
    Lesen = 1
    Antworten = 2
    AllenAntworten = 3
    Weiterleiten = 4
End Enum

End Namespace
