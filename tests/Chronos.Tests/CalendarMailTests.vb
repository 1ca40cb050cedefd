Imports System.Reflection
Imports Xunit

''' <summary>
''' The calendar's reminder, the roster link for phones (iCal module), the calendar widget and the
''' mailbox's folders, archive and delete, as the administrator of company 1 against chronos_test.
''' </summary>
<Collection("chronos_test")>
Public Class CalendarMailTests

    ''' <summary>
    ''' ChronosTestDb.Use is called before every test because xUnit makes a new instance for each
    ''' test method; it points Base's shared connection settings at chronos_test on the ADO.NET
    ''' driver.
    ''' </summary>
    Public Sub New()
        ChronosTestDb.Use()
    End Sub

    ''' <summary>An all-day appointment of today, clicked in the week view; Erinnerung senden opens a message with its subject and times.</summary>
    <Fact>
    Public Sub ErinnerungSendenOpensAMessageAboutTheAppointment()
        ' The delete before the insert removes a row an earlier run left behind, so the Single
        ' lookups below find exactly one 'Inventur 22'. The end is CURDATE plus 86399 seconds,
        ' which is 23:59:59 of today, so both times print as today's date in the mail body.
        ChronosTestDb.Exec("DELETE FROM cal_item WHERE Subject='Inventur 22'; INSERT INTO cal_item (StartTime, EndTime, Subject, Body, LastEditor_MitarbeiterID, DateUpdate) VALUES (CURDATE(), CURDATE() + INTERVAL 86399 SECOND, 'Inventur 22', 'Lager', 1, NOW())")
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Item(main, "miKalender").PerformClick()
                       Dim f = main.MdiChildren.OfType(Of frmTerminkalender).Single
                       ' The items load after the form opens, so the test waits until the seeded
                       ' item is there before it changes the view or looks the item up.
                       WaitFor(Function() f.Cal.Items.Any(Function(i) i.Text = "Inventur 22"))
                       ' Index 0 of the time-span box is taken as the week view in which the item
                       ' is clicked.
                       f.tscbZeitspanne.SelectedIndex = 0
                       Dim it = f.Cal.Items.Single(Function(i) i.Text = "Inventur 22")
                       ' Scans the calendar in rows 4 pixels apart. Index i maps to x = i Mod
                       ' Width and y = (i \ Width) * 4, so with a width of 800, i = 1605 gives (5,
                       ' 8). The first point whose ItemAt is the seeded item becomes the click
                       ' point. First throws if the top 200 pixels (50 rows × 4) hold no such
                       ' point.
                       Dim p = Enumerable.Range(0, f.Cal.Width * 50).Select(Function(i) New Point(i Mod f.Cal.Width, (i \ f.Cal.Width) * 4)).First(Function(pt) f.Cal.ItemAt(pt) Is it)
                       For Each ev In {"OnMouseDown", "OnClick"}
                           ' OnMouseDown and OnClick are protected members of Control, so they are
                           ' called through reflection. They are called in that order, as a real
                           ' left click would raise them, at the point found above.
                           GetType(Control).GetMethod(ev, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.Cal, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
                       Next
                       f.tscmdSendReminder.PerformClick()
                       Dim mail = main.MdiChildren.OfType(Of frmMail).Single
                       Assert.Equal("Erinnerung: Inventur 22", mail.txtBetreff.Text)
                       ' Line feeds are replaced by "|" so the expected body fits in one string: a
                       ' Beginn line with one tab, an Ende line with two tabs, an empty line, then
                       ' the item's Body 'Lager'.
                       Assert.Equal($"Beginn:{vbTab}{Today:d}|Ende:{vbTab}{vbTab}{Today:d}||Lager", mail.rtxtBody.Text.Replace(vbLf, "|"))
                   End Sub)
    End Sub

    ''' <summary>Without the iCal module the link is refused; switched on in the admin panel (and back off), it is made from a new token.</summary>
    <Fact>
    Public Sub DienstplanVerknuepfenNeedsTheModuleAndMakesTheLink()
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       ' Without the module, the click must raise exactly one message naming
                       ' 'KalenderSync (iCal)' and must open no frmCalSync.
                       Assert.Contains("'KalenderSync (iCal)'", Assert.Single(Messages(Sub() Item(main, "miiCal").PerformClick())))
                       Assert.Empty(main.MdiChildren.OfType(Of frmCalSync))
                   End Sub)
        ' Switched while no program window is open: the panel's save waits on the database, and other windows' work run meanwhile failed on Mono.
        SetModule(Function(p) p.ckiCal, True)
        ' The Finally switches the module off again even when an assertion fails, so later tests
        ' start with it off, as this one did.
        Try
            RunProgram(Sub(main)
                           Login(main, "admin", "Chronos2025")
                           Item(main, "miiCal").PerformClick()
                           Dim f = main.MdiChildren.OfType(Of frmCalSync).Single
                           f.tscmdCreateLink.PerformClick()
                           ' The token is read from the administrator's row (ID 1) after the
                           ' click; its length of 32 and the link built from it tie the link to
                           ' that stored token.
                           Dim token = CStr(ChronosTestDb.Exec("SELECT Token FROM mitarbeiter WHERE ID=1"))
                           Assert.Equal(32, token.Length)
                           Assert.Equal("http://127.0.0.1:8085/ical.php?token=" & token, f.llblLink.Text)
                       End Sub)
        Finally
            SetModule(Function(p) p.ckiCal, False)
        End Try
    End Sub

    ''' <summary>
    ''' The widget is looked up in Application.OpenForms, not among the main window's MDI children.
    ''' InvokeRequired must be true from the test's thread, which shows that the widget lives on its
    ''' own thread.
    ''' </summary>
    <Fact>
    Public Sub KalenderwidgetOpensACalendarOnItsOwnThread()
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Assert.Empty(Messages(Sub() Item(main, "miCalendarWidget").PerformClick()))
                       Dim w = Application.OpenForms.OfType(Of frmCalendarWidget).Single
                       Assert.True(w.InvokeRequired AndAlso w.Text = "Kalender")
                       ' Close goes through Invoke because the form belongs to the widget's
                       ' thread; a direct call from here would cross threads.
                       w.Invoke(Sub() w.Close())
                   End Sub)
    End Sub

    ''' <summary>A folder holding a message that the search hides still warns, before it is deleted, that it is not empty.</summary>
    <Fact>
    Public Sub DeletingAFolderWarnsOfMessagesTheSearchHides()
        ' Removes earlier 'Ordnertest' messages together with their recipient rows through the
        ' join, and then removes every folder of user 1. It then builds one folder 'Projekt'
        ' holding one message to user 1. The INSERT … SELECT takes LAST_INSERT_ID from the message
        ' insert and the folder ID from the single folder of user 1.
        ChronosTestDb.Exec("DELETE me, mn FROM mail_nachricht mn JOIN mail_empfaenger me ON me.Mail_NachrichtID=mn.ID WHERE mn.Betreff LIKE 'Ordnertest %'; DELETE FROM mail_folder WHERE UserId=1;
            INSERT INTO mail_folder (UserId, Name, IsPosteingang) VALUES (1, 'Projekt', 1);
            INSERT INTO mail_nachricht (Sender_MitarbeiterID, Betreff, Body, DateCreate) VALUES (2, 'Ordnertest 3', 'Text', NOW());
            INSERT INTO mail_empfaenger (Mail_NachrichtID, MitarbeiterID, DateCreate, FolderId) SELECT LAST_INSERT_ID(), 1, NOW(), ID FROM mail_folder WHERE UserId=1")
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Item(main, "miMailbox").PerformClick()
                       Dim mv = main.MdiChildren.OfType(Of frmMailbox).Single.mvPosteingang
                       ' Folder nodes are keyed "FolderId" plus the folder's ID; Find with True
                       ' searches every level, and Single requires exactly one match.
                       mv.tvFolders.SelectedNode = mv.tvFolders.Nodes.Find("FolderId" & ChronosTestDb.Exec("SELECT ID FROM mail_folder WHERE UserId=1"), True).Single
                       WaitFor(Function() mv.dgMail.RowCount = 1)
                       mv.SearchbarVisible = True
                       ' 'Urlaub' occurs in neither the subject 'Ordnertest 3' nor the body
                       ' 'Text', so the grid empties. The warning below must therefore rest on the
                       ' folder's stored content, not on the rows shown.
                       mv.tstxtSearch.Text = "Urlaub"
                       WaitFor(Function() mv.dgMail.RowCount = 0)
                       Dim texts = Messages(Sub() mv.cmFolderDelete.PerformClick())
                       Assert.Equal(2, texts.Count)
                       Assert.Contains("NICHT leer", texts(1))
                   End Sub)
    End Sub

    ''' <summary>Two messages from Max Muster in the administrator's inbox; a folder is made and deleted, one message archived, the other deleted.</summary>
    <Fact>
    Public Sub NachrichtenFoldersArchiveAndDelete()
        ChronosTestDb.Exec("DELETE me, mn FROM mail_nachricht mn JOIN mail_empfaenger me ON me.Mail_NachrichtID=mn.ID WHERE mn.Betreff LIKE 'Ordnertest %'; DELETE FROM mail_folder WHERE UserId=1")
        For Each subject In {"Ordnertest 1", "Ordnertest 2"}
            ' LAST_INSERT_ID in the second statement is the ID of the message just inserted, so
            ' each recipient row points at its own message; these rows carry no FolderId.
            ChronosTestDb.Exec("INSERT INTO mail_nachricht (Sender_MitarbeiterID, Betreff, Body, DateCreate) VALUES (2, @p0, 'Text', NOW()); INSERT INTO mail_empfaenger (Mail_NachrichtID, MitarbeiterID, DateCreate) VALUES (LAST_INSERT_ID(), 1, NOW())", subject)
        Next
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Item(main, "miMailbox").PerformClick()
                       Dim box = main.MdiChildren.OfType(Of frmMailbox).Single, mv = box.mvPosteingang
                       WaitFor(Function() mv.dgMail.RowCount > 1)
                       ' Answer handles the input dialog opened by the new-folder item: the name
                       ' goes into txtInput and cmd2 confirms it.
                       Answer(Of Base.frmInputForm)(Sub() mv.cmFolderNew.PerformClick(), Sub(d)
                                                                                             d.Controls.Find("txtInput", True).Single.Text = "Projekt"
                                                                                             d.Controls.Find("cmd2", True).OfType(Of Button).Single.PerformClick()
                                                                                         End Sub)
                       ' Each folder reads as Name, IsPosteingang and Deleted run together. For
                       ' example, "Projekt10" is an inbox folder that is not deleted, and
                       ' "Projekt11" is the same folder marked deleted.
                       Dim folders = Function() ChronosTestDb.Exec("SELECT GROUP_CONCAT(CONCAT(Name, IsPosteingang, Deleted)) FROM mail_folder WHERE UserId=1")
                       Assert.Equal("Projekt10", folders())

                       For Each b In {box.tscmdArchiv, box.tscmdDeleteMail}
                           ' The row is looked up again for each button, so the first "Ordnertest"
                           ' row at that moment becomes current for archiving, and then again for
                           ' deleting.
                           mv.dgMail.CurrentCell = mv.dgMail.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(mv.cBetreff.Index).Value.ToString.StartsWith("Ordnertest")).Cells(mv.cBetreff.Index)
                           b.PerformClick()
                       Next
                       ' Sorting the Geloschen values makes the order of the rows irrelevant. "1
                       ' 2" means the two recipient rows ended with different values, one for each
                       ' button.
                       Assert.Equal("1 2", ChronosTestDb.Exec("SELECT GROUP_CONCAT(me.Geloschen ORDER BY me.Geloschen SEPARATOR ' ') FROM mail_empfaenger me JOIN mail_nachricht mn ON mn.ID=me.Mail_NachrichtID WHERE mn.Betreff LIKE 'Ordnertest %'"))

                       mv.tvFolders.SelectedNode = mv.tvFolders.Nodes.Find("FolderId" & ChronosTestDb.Exec("SELECT ID FROM mail_folder WHERE UserId=1"), True).Single
                       ' Deleting the emptied folder raises a single message, against the two for
                       ' the non-empty folder in the test above; the row stays with Deleted set to
                       ' 1.
                       Assert.Single(Messages(Sub() mv.cmFolderDelete.PerformClick()))
                       Assert.Equal("Projekt11", folders())
                   End Sub)
    End Sub

End Class
