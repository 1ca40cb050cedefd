Imports Base
Imports Chronos.Mails
Imports Xunit

''' <summary>
''' Internal messages as the program sends and shows them, against chronos_test: the seed
''' administrator writes through Nachrichten › Neue Nachricht to the second seed user (Max Muster),
''' who finds it unread in his inbox and counter, opens and confirms it; the sender sees the receipt.
''' </summary>
<Collection("chronos_test")>
Public Class MailTests

    ''' <summary>A reply to all that is closed unsent asks to send it; Ja sends it to the sender.</summary>
    <Fact>
    Public Sub ClosingAnUnsentReplyToAllAsksToSendIt()
        RunProgram(Sub(main)
                       Login(main, "benutzer", "Benutzer2025")
                       ChronosTestDb.Exec("DELETE me, mn FROM mail_nachricht mn LEFT JOIN mail_empfaenger me ON me.Mail_NachrichtID=mn.ID WHERE mn.Sender_MitarbeiterID IN (1, 2)")
                       Dim id = Query.Mail.mdlQuery_Mail.SaveMail(0, "Dienstbesprechung", "Morgen um 9 Uhr.", 1, 0, 0, New List(Of Integer) From {2})
                       Dim opened = mdlMail.ShowMail(id, True, 2, MailTypes.Undeleted)
                       Application.DoEvents()
                       opened.tscmdMailReplyAll.PerformClick()
                       opened.rtxtBody.SelectedText = "Ich komme."
                       Assert.Equal("Nachricht wurde nicht gesendet.", Assert.Single(Messages(Sub() opened.Close())))
                       Assert.True(opened.IsDisposed)
                       Assert.Equal("AW: Dienstbesprechung", Assert.Single(MailPreview.GetList(MailBoxTypes.Inbox, 1, MailTypes.Undeleted, 0)).Subject)
                   End Sub)
    End Sub

    <Fact>
    Public Sub MessageReachesTheOtherUserUnreadAndComesBackAsReadReceipt()
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       ChronosTestDb.Exec("DELETE me, mn FROM mail_nachricht mn LEFT JOIN mail_empfaenger me ON me.Mail_NachrichtID=mn.ID WHERE mn.Sender_MitarbeiterID=1; DELETE FROM mail_empfaenger WHERE MitarbeiterID=2")

                       ' Nachrichten › Neue Nachricht; the receiver list is what Empfänger… hands back.
                       main.miMailbox.PerformClick()
                       Application.DoEvents()
                       main.MdiChildren.OfType(Of frmMailbox).Single.tscmdNewMail.PerformClick()
                       Dim mail = main.MdiChildren.OfType(Of frmMail).Single
                       Dim receivers = NewDT.Mail.GetMailReceivers()
                       NewDT.Mail.GetMailReceivers_AddRow(receivers, 2, "Muster", "Max")
                       mail._dtEmpfaenger = receivers
                       mail.txtBetreff.Text = "Dienstbesprechung"
                       mail.rtxtBody.Text = "Morgen um 9 Uhr."
                       Assert.Empty(Messages(Sub() mail.tscmdMailSend.PerformClick()))
                       Assert.True(mail.IsDisposed)
                       Assert.Equal("Max Muster", Assert.Single(MailPreview.GetList(MailBoxTypes.Outbox, 1, MailTypes.Undeleted, 0)).ReceiversString)

                       Messages(Sub() main.miLogoff.PerformClick())
                       Login(main, "benutzer", "Benutzer2025")
                       Assert.Equal(1, main.tsmiNewMails.Value)
                       Dim preview = Assert.Single(MailPreview.GetList(MailBoxTypes.Inbox, 2, MailTypes.Undeleted, 0))
                       Assert.Equal(("Dienstbesprechung", "Chronos Administrator", False), (preview.Subject, preview.SenderName, preview.IsRead))

                       ' Opened from his inbox it counts as read; Bestätigen sends the receipt.
                       Dim opened = mdlMail.ShowMail(preview.Id, True, 2, MailTypes.Undeleted)
                       Application.DoEvents()
                       Assert.Equal("Morgen um 9 Uhr.", opened.rtxtBody.Text.Trim)
                       opened.cmdBestaetigt.PerformClick()
                       Assert.True(opened.lblBestaetigt.Visible)
                       Assert.Equal(0, mMails.GetUnreadMailCount(2))
                       Assert.True(Assert.Single(MailPreview.GetList(MailBoxTypes.Inbox, 2, MailTypes.Undeleted, 0)).IsRead)
                       Dim receipt = Assert.Single(Query.Mail.mdlQuery_Mail.GetMailReceivers(preview.Id).Rows.Cast(Of DataRow))
                       Assert.Equal((1, 1), (CInt(receipt("GelesenCK")), CInt(receipt("BestaetigtCK"))))
                   End Sub)
    End Sub

End Class
