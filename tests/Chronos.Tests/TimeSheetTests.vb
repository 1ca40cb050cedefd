Imports Xunit

''' <summary>
''' Benutzer › Mein Monatszettel of the seed administrator (company 1, this month) against
''' chronos_test: night duty assigned to a day and taken back, the sheet exported as CSV, and the sheet closed right after paging.
''' </summary>
<Collection("chronos_test")>
Public Class TimeSheetTests
    ''' <summary>
    ''' The first day of the current month; the constructor deletes any night duty on it, so the
    ''' toggle test starts from "Nachtdienst zuweisen".
    ''' </summary>
    Private ReadOnly FirstDay As Date = New Date(Now.Year, Now.Month, 1)

    Public Sub New()
        ChronosTestDb.Use()
        ChronosTestDb.Exec("DELETE FROM nachtdienst_dienste WHERE FirmaID=1 AND Datum=@p0", FirstDay)
    End Sub

    ''' <summary>
    ''' Logs in as admin, opens the own time sheet and returns it only once its print button is
    ''' enabled.
    ''' </summary>
    Private Shared Function MySheet(main As frmMain) As frmMonatszettel
        Login(main, "admin", "Chronos2025")
        Item(main, "miMonatszettel").PerformClick()
        Dim sheet = main.MdiChildren.OfType(Of frmMonatszettel).Single
        WaitFor(Function() sheet.tscmdPrint.Enabled)
        Return sheet
    End Function

    <Fact>
    Public Sub NightDutyIsAssignedToTheDayAndTakenBack()
        RunProgram(Sub(main)
                       Dim sheet = MySheet(main)
                       ' Read again on each call, so it shows the state after each click.
                       Dim nightDuty = Function() ChronosTestDb.Exec("SELECT MitarbeiterID FROM nachtdienst_dienste WHERE FirmaID=1 AND Datum=@p0", FirstDay)
                       ' Two rounds on the same day: the first click assigns the night duty, the
                       ' second takes it back, and the button's text switches between the two.
                       For Each expected In {"Nachtdienst zuweisen", "Nachtdienst löschen"}
                           ' The next round waits until the sheet can be refreshed again after the
                           ' click.
                           WaitFor(Function() sheet.tscmdRefresh.Enabled)
                           sheet.dgZeittafel.CurrentCell = sheet.dgZeittafel.Rows.Cast(Of DataGridViewRow).First(Function(r) Equals(r.Cells(frmMonatszettel.enDG.Datum).Value, FirstDay)).Cells(frmMonatszettel.enDG.Datum)
                           Assert.Equal(expected, sheet.tscmdNachtdienst.Text)
                           Assert.Empty(Messages(Sub() sheet.tscmdNachtdienst.PerformClick()))
                           ' After assigning, the row names employee 1; after taking it back, the
                           ' expected value is 0.
                           Assert.Equal(If(expected.EndsWith("zuweisen"), 1, 0), nightDuty())
                       Next
                   End Sub)
    End Sub

    <Fact>
    Public Sub SheetClosedRightAfterPagingStopsItsPendingAccountLoad()
        RunProgram(Sub(main)
                       Dim sheet = MySheet(main)
                       ' Paging forward starts tDelayKontoblock, the delayed load of the account
                       ' block.
                       sheet.cmdKWForward.PerformClick()
                       WaitFor(Function() sheet.tDelayKontoblock.Enabled)
                       sheet.Close()
                       ' Closing the sheet while that load is pending must stop the timer.
                       Assert.False(sheet.tDelayKontoblock.Enabled)
                   End Sub)
    End Sub

    <Fact>
    Public Sub CsvExportWritesTheDaysOfTheMonth()
        ' A random name under the temp path; the file is deleted at the end.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "monatszettel21-" & IO.Path.GetRandomFileName() & ".csv")
        RunProgram(Sub(main)
                       Dim sheet = MySheet(main)
                       ' The file dialog gets the file name; "Datei jetzt öffnen?" is answered with Nein.
                       Answer(Of Form)(Sub() sheet.miExportCSV.PerformClick(),
                                       Sub(d)
                                           ' The handler sees every form that opens; the main
                                           ' window and its MDI children are left alone.
                                           If d Is main OrElse d.IsMdiChild Then Return
                                           If TypeOf d Is Base.frmMsgForm Then
                                               ' The "Datei jetzt öffnen?" question is answered
                                               ' with its Nein button.
                                               Descendants(d).OfType(Of Button).First(Function(b) b.Visible AndAlso b.Text = "Nein").PerformClick()
                                               Return
                                           End If
                                           ' In the file dialog, the visible editable combo box is
                                           ' the file name field; its Save button is found by that
                                           ' caption.
                                           Descendants(d).OfType(Of ComboBox).First(Function(c) c.Visible AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                           Descendants(d).OfType(Of Button).First(Function(b) b.Visible AndAlso b.Text = "Save").PerformClick()
                                       End Sub)
                   End Sub)
        Dim lines = IO.File.ReadAllLines(file)
        Assert.StartsWith("Datum;Wochentag;Soll-Beginn", lines(0))
        ' The first data line is the first day of the month, in dd.MM.yyyy followed by the
        ' separator.
        Assert.StartsWith($"{FirstDay:dd.MM.yyyy};", lines(1))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub SecondPatternFromTheSameDayReplacesTheFirst()
        ' Sets up employee 81001 with a pattern, then adds a second pattern on top of it.
        ChronosTestDb.AddSelbst(81001)
        ChronosTestDb.AddPattern(81001, 2, "13:00", "15:00")
        Dim sheet = Query.Mitarbeiter.mdlQuery_Mitarbeiter.GetStundenzettel(81001, #1/6/2025#, #1/12/2025#)
        Assert.Equal(7, sheet.Rows.Count)
        ' Each of the seven days shows only the second pattern's 13:00 - 15:00.
        Assert.All(sheet.Rows.Cast(Of DataRow), Sub(r) Assert.Equal("13:00 - 15:00", r("Turnuszeiten")))
    End Sub
End Class
