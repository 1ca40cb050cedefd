Imports Xunit

''' <summary>
''' The seed employee Max Muster (ID 2) through the program's windows against chronos_test: a duty
''' pattern typed into its day cells, his time sheet's account block, and one day's times edited
''' from the time sheet.
''' </summary>
<Collection("chronos_test")>
Public Class SelfServiceTests

    ''' <summary>
    ''' xUnit builds a new instance for every test, so this runs before each one and leaves Max with
    ''' no duty pattern and no times from today on. The pattern test and the no-pattern test both
    ''' depend on that.
    ''' </summary>
    Public Sub New()
        ChronosTestDb.Use()
        ' The day rows are deleted first because they are found only through their turnus row's
        ' MitarbeiterID. Deleting the turnus rows first would leave those day rows out of reach of
        ' the join.
        ChronosTestDb.Exec("DELETE tt FROM turnustag tt JOIN turnus t ON t.ID=tt.TurnusID WHERE t.MitarbeiterID=2; DELETE FROM turnus WHERE MitarbeiterID=2; DELETE FROM istzeiten WHERE MitarbeiterID=2 AND Beginn>=CURDATE()")
    End Sub

    ''' <summary>Verwaltung › Mitarbeiter with Max Muster as the current row.</summary>
    Private Shared Function MemberListAtMax(main As frmMain) As frmMitarbeiter
        Item(main, "miMember").PerformClick()
        ' A RowCount above one is taken as the sign that the list has loaded its employees, not
        ' just opened.
        WaitFor(Function() main.MdiChildren.OfType(Of frmMitarbeiter).Any(Function(f) f.dgMembersList.RowCount > 1))
        Dim list = main.MdiChildren.OfType(Of frmMitarbeiter).Single
        ' The bound item is read late-bound through Object. Single fails the test unless exactly
        ' one row carries Id 2.
        list.dgMembersList.CurrentCell = list.dgMembersList.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, Object).Id = 2).Cells(1)
        ' The list drops a click within half a second of its opening.
        Threading.Thread.Sleep(600)
        Return list
    End Function

    <Fact>
    Public Sub DutyPatternTypedIntoTheDayCellsIsSaved()
        ' Weekday with Monday first gives 1 to 7, so 8 minus it is the distance to the next
        ' Monday. On a Wednesday that is 8 - 3 = 5 days; on a Monday it is 7, so the date is never
        ' today.
        Dim monday = Now.Date.AddDays(8 - Weekday(Now, FirstDayOfWeek.Monday))
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       MemberListAtMax(main).tscmdTurnus.PerformButtonClick()
                       Dim t = main.MdiChildren.OfType(Of frmTurnusV3).Single
                       t.dtpTurnusStart.Value = monday
                       Dim g = Descendants(t).OfType(Of TurnusDetails).Single.dgTurnusdetails
                       ' Rows 0 to 4 take the times. The query below expects them stored as days 1
                       ' to 5.
                       For day = 0 To 4
                           For Each c In {"cBegin_1", "cEnd_1"}
                               g.CurrentCell = g.Rows(day).Cells(c)
                               ' Asserting BeginEdit makes a cell that refuses editing fail here,
                               ' instead of leaving the save below with empty times.
                               Assert.True(g.BeginEdit(True))
                               ' The times are typed without a colon; the stored form checked
                               ' below is 08:00:00 and 16:00:00.
                               g.EditingControl.Text = If(c = "cBegin_1", "0800", "1600")
                               g.EndEdit()
                           Next
                       Next
                       ' Messages collects the texts of any message boxes, so an empty result
                       ' means the save raised none.
                       Assert.Empty(Messages(Sub() t.tscmdSave.PerformClick()))
                       Assert.Equal("1,2,3,4,5 08:00:00-16:00:00", ChronosTestDb.Exec("SELECT CONCAT(GROUP_CONCAT(tt.Tag ORDER BY tt.Tag), ' ', MIN(tt.Beginn), '-', MAX(tt.Ende)) FROM turnus t JOIN turnustag tt ON tt.TurnusID=t.ID WHERE t.MitarbeiterID=2 AND t.Beginn=@p0", monday))
                   End Sub)
    End Sub

    <Fact>
    Public Sub TimeSheetShowsTheAccountBlockAndUnlocksItsCommands()
        RunProgram(Sub(main)
                       Login(main, "benutzer", "Benutzer2025")
                       Item(main, "miMonatszettel").PerformClick()
                       Dim f = main.MdiChildren.OfType(Of frmMonatszettel).Single
                       ' An enabled Print button is taken as the sign that the sheet has finished
                       ' loading.
                       WaitFor(Function() f.tscmdPrint.Enabled)
                       ' The vacation figures come rounded and in two places.
                       Dim urlaub = CType(f.dgAbwKonten.DataSource, DataTable).Select("GrundID=" & CInt(Enums.GrundID.Urlaub)).Single
                       ' The pattern expects a comma and exactly two decimals, for example "-3,50"
                       ' or "12,00".
                       Assert.Matches("^-?\d+,\d\d$", urlaub("Saldo").ToString)
                       Assert.True(f.dsMonth.Enabled AndAlso f.cmdKWBack.Enabled AndAlso f.cmDatagrid.Enabled)
                       ' Drucken opens the print dialog (left with Cancel).
                       Dim dialog As String = Nothing
                       ' The handler ignores every form but the one titled Print. The WaitFor
                       ' keeps the click going until that dialog was seen and Print is enabled
                       ' again.
                       Answer(Of Form)(Sub()
                                           f.tscmdPrint.PerformButtonClick()
                                           WaitFor(Function() dialog IsNot Nothing AndAlso f.tscmdPrint.Enabled)
                                       End Sub,
                                       Sub(d)
                                           If d.Text <> "Print" Then Return
                                           dialog = d.Text
                                           Descendants(d).OfType(Of Button).First(Function(b) b.Text = "Cancel").PerformClick()
                                       End Sub)
                       Assert.Equal("Print", dialog)
                   End Sub)
    End Sub

    <Fact>
    Public Sub DayOpensAndSavesWithoutErrorBoxes()
        ' A pattern of 08:00-16:00 on every day since four weeks ago, and today's times as stored.
        Dim id = ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Rythmus, Wochenstunden) VALUES (2, CURDATE() - INTERVAL 28 DAY, 1, 56); SELECT LAST_INSERT_ID();")
        ' seq_1_to_7 yields one row per weekday number 1 to 7, so every day of the week carries 8
        ' hours from 08:00 to 16:00. Seven days of 8 hours match the 56 weekly hours above.
        ChronosTestDb.Exec("INSERT INTO turnustag (TurnusID, TurnusWoche, Tag, SollArbeitszeit, Beginn, Ende, TaetigkeitID) SELECT @p0, 1, seq, 8, '08:00', '16:00', 1 FROM seq_1_to_7", id)
        ' Today from 08:00 to 16:00, 8 hours, which the edit window should show as its begin time.
        ChronosTestDb.Exec("INSERT INTO istzeiten (MitarbeiterID, IstZeit, Beginn, Ende, TaetigkeitID) VALUES (2, 8, CURDATE() + INTERVAL 8 HOUR, CURDATE() + INTERVAL 16 HOUR, 1)")
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       MemberListAtMax(main).tscmdMonatszettel.PerformButtonClick()
                       Dim sheet = main.MdiChildren.OfType(Of frmMonatszettel).Single
                       WaitFor(Function() sheet.tscmdPrint.Enabled)
                       ' The time table has one row per day of the month, so the 15th is row 14.
                       sheet.dgZeittafel.CurrentCell = sheet.dgZeittafel.Rows(Now.Day - 1).Cells(0)
                       Assert.Empty(Messages(Sub()
                                                 sheet.miEditDay.PerformClick()
                                                 ' The window fills its fields after opening; a
                                                 ' non-empty begin field marks that loading is done.
                                                 WaitFor(Function() main.MdiChildren.OfType(Of frmZeitterminalEdit).Any(Function(e) e.txtBeginn.Text <> ""))
                                             End Sub))
                       Dim day = main.MdiChildren.OfType(Of frmZeitterminalEdit).Single
                       Assert.Equal("08:00", day.txtBeginn.Text)
                       day.txtBeginn.Text = "08:30"
                       day.txtEnde.Text = "15:30"
                       Assert.Empty(Messages(Sub()
                                                 ' Update comes before Save, and the new times must
                                                 ' reach the database in that order.
                                                 day.tscmdUpdate.PerformClick()
                                                 day.tscmdSave.PerformClick()
                                             End Sub))
                       Assert.Equal("08:30-15:30", ChronosTestDb.Exec("SELECT CONCAT(TIME_FORMAT(Beginn, '%H:%i'), '-', TIME_FORMAT(Ende, '%H:%i')) FROM istzeiten WHERE MitarbeiterID=2 AND DATE(Beginn)=CURDATE()"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub DayWithoutPatternRefusesATimeToAnEmployeeWithoutFlextime()
        ' The constructor has removed Max's patterns, so today has none.
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       MemberListAtMax(main).tscmdMonatszettel.PerformButtonClick()
                       Dim sheet = main.MdiChildren.OfType(Of frmMonatszettel).Single
                       WaitFor(Function() sheet.tscmdPrint.Enabled)
                       sheet.dgZeittafel.CurrentCell = sheet.dgZeittafel.Rows(Now.Day - 1).Cells(0)
                       sheet.miEditDay.PerformClick()
                       Dim day = main.MdiChildren.OfType(Of frmZeitterminalEdit).Single
                       WaitFor(Function() day.lblTagessoll.Text.Contains("kein Turnus"))
                       day.txtBeginn.Text = "09:00"
                       ' Validation runs the begin field's check; the assert expects the typed
                       ' time to be cleared.
                       day.ValidateChildren()
                       Assert.Equal("", day.txtBeginn.Text)
                   End Sub)
    End Sub

End Class
