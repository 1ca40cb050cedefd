''' <summary>
''' Opens the mail window as a child of the main window: to read a mail or to write a new one.
''' </summary>
Public Module mdlMail

    ''' <summary>
    ''' IsPosteingang: the mail is read as a receiver (marks it read, offers the receipt); else as
    ''' its sender (offers the receipt check).
    ''' </summary>
    Public Function ShowMail(MailID As Integer, IsPosteingang As Boolean, UserID As Integer, Type As Mails.MailTypes) As frmMail
        Dim f As New frmMail With {._MailID = MailID, ._bIsPosteingang = IsPosteingang, .UserID = UserID, .Type = Type}
        f.DisplayMode = Mails.MailDisplayMode.Lesen
        GUI.MDIParent.OpenMDIChild(f)
        Return f
    End Function

    Public Function NewMail(UserID As Integer) As frmMail
        Dim f As New frmMail With {.UserID = UserID}
        f.DisplayMode = Mails.MailDisplayMode.Neu
        GUI.MDIParent.OpenMDIChild(f)
        Return f
    End Function

End Module
