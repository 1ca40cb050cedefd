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

#Region "Helpers"

    ''' <summary>The program's start against chronos_test (settings file, connection, edition, main window); the settings file is put back.</summary>
    Private Shared Sub RunProgram(test As Action(Of frmMain))
        Dim shipped = IO.File.ReadAllText(mdlConfig.IniPath)
        mdlConfig.LoadIni()
        Base.Database.ConnStr.ConnStr.DB = "chronos_test"
        Base.Database.Database.Connection = Base.Database.Database.CreateNewConnection()
        Edition.Load()
        CurrentUser.IsLoggedOn = False
        Dim main As New frmMain
        GUI.mdlnterface.MDIParent = main
        Try
            main.Show()
            GUI.mdlnterface.RefreshInterface()
            test(main)
        Finally
            main.Dispose()
            IO.File.WriteAllText(mdlConfig.IniPath, shipped)
        End Try
    End Sub

    Private Shared Sub Login(main As frmMain, user As String, password As String)
        Dim f = main.OpenMDIChild_Once(New frmLogin)
        f.Controls.Find("txtUsername", True).Single.Text = user
        f.Controls.Find("txtPassword", True).Single.Text = password
        Messages(Sub() f.Controls.Find("cmdLogin", True).OfType(Of Button).Single.PerformClick())
        Assert.True(CurrentUser.IsLoggedOn)
    End Sub

    ''' <summary>The texts of the message boxes shown while action runs; each is answered with Ja, OK or Weiter.</summary>
    Private Shared Function Messages(action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each f In Application.OpenForms.OfType(Of frmMsgForm)().Where(Function(x) x.Visible).ToList
                                     texts.Add(f.Controls.Find("lblText", True).Single.Text)
                                     Buttons(f).First(Function(b) b.Visible AndAlso {"Ja", "OK", "Weiter"}.Contains(b.Text)).PerformClick()
                                 Next
                             End Sub
        tmr.Start()
        Try
            action()
        Finally
            tmr.Dispose()
        End Try
        Return texts
    End Function

    Private Shared Function Buttons(parent As Control) As IEnumerable(Of Button)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) If(TypeOf c Is Button, {DirectCast(c, Button)}, Buttons(c)))
    End Function

#End Region

End Class
