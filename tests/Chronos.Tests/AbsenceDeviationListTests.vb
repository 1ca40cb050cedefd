Imports Xunit

''' <summary>
''' Benutzer › Meine Abwesenheiten and Benutzer › Meine Turnusabweichungen for an employee of the
''' seed company without any rights, who logs in himself (selbst21), against chronos_test.
''' </summary>
<Collection("chronos_test")>
Public Class AbsenceDeviationListTests
    Private Const Uid As Integer = 81001

    Public Sub New()
        ChronosTestDb.Use()
        ' Lines and meta rows are reached through a join on sz_deviation_rep. They must go before
        ' the loop deletes the reports, because afterwards the join would find nothing.
        ChronosTestDb.Exec("DELETE l FROM sz_deviation_rep_lines l JOIN sz_deviation_rep r ON r.ID=l.Sz_Deviation_RepID WHERE r.MitarbeiterID=@p0; DELETE m FROM sz_deviation_rep_meta m JOIN sz_deviation_rep r ON r.ID=m.Sz_Deviation_RepID WHERE r.MitarbeiterID=@p0", Uid)
        ' Clearing usr_settings resets the status filter that the first test expects a reopened
        ' window to keep.
        For Each t In {"sz_deviation_rep", "sollzeiten_ohneturnus", "sollzeiten_abwesend", "usr_settings"}
            ChronosTestDb.Exec("DELETE FROM " & t & " WHERE MitarbeiterID=@p0", Uid)
        Next
        ChronosTestDb.AddSelbst(Uid)
        ' Leave asked for in July, sick leave confirmed in March; a day's deviation asked for on 05.05., one confirmed on 06.05.
        ChronosTestDb.Exec("INSERT INTO sollzeiten_abwesend (MitarbeiterID, Beginn, Ende, GrundID, Status) VALUES (@p0, '2031-07-01', '2031-07-04', 6, 1), (@p0, '2031-03-03', '2031-03-04', 2, 2)", Uid)
        ' The asserts show status 2 as Erstellt and 3 as Bestätigt for these deviations, while the
        ' absences above show 1 as Erstellt and 2 as Bestätigt.
        ChronosTestDb.Exec("INSERT INTO sollzeiten_ohneturnus (MitarbeiterID, SollArbeitszeit, SollArbeitszeit_SumTag, Beginn, Ende, TaetigkeitID, Status, DateCreate) VALUES (@p0, 4, 4, '2031-05-05 08:00', '2031-05-05 12:00', 1, 2, NOW()), (@p0, 4, 4, '2031-05-06 13:00', '2031-05-06 17:00', 1, 3, NOW())", Uid)
        ' Exec returns the value of the final SELECT, the new report's ID. The next call uses it
        ' as @p0 for both the meta row and the line.
        Dim rep = ChronosTestDb.Exec("INSERT INTO sz_deviation_rep (MitarbeiterID, Status) VALUES (@p0, 2); SELECT LAST_INSERT_ID();", Uid)
        ' The meta row gives values by position, with no column list. This report is the single
        ' row of the cyclic grid.
        ChronosTestDb.Exec("INSERT INTO sz_deviation_rep_meta VALUES (@p0, '2031-06-02', '2031-06-30', 7); INSERT INTO sz_deviation_rep_lines (Sz_Deviation_RepID, Time_Start, Time_End, TaetigkeitID) VALUES (@p0, '10:00', '14:00', 1)", rep)
    End Sub

    ''' <summary>Logs in as selbst21 and opens the window of menu item name.</summary>
    Private Shared Function Open(Of T As Form)(main As frmMain, name As String) As T
        ' Login returns the messages it raised; an empty result means the login went through.
        Assert.Empty(Login(main, "selbst21", "Selbst2025"))
        Item(main, name).PerformClick()
        ' Last is used because a second click on the same menu item adds another child window.
        Dim f = main.MdiChildren.OfType(Of T).Last
        ' The grid fills after the window opens, so the wait ends once any grid in it has a row.
        WaitFor(Function() Descendants(f).OfType(Of DataGridView).Any(Function(g) g.RowCount > 0))
        Return f
    End Function

    ''' <summary>Day and status of each row as the grid shows them.</summary>
    Private Shared Function Shown(g As DataGridView, day As DataGridViewColumn, status As DataGridViewColumn) As String()
        ' FormattedValue returns the text the user sees, for example "01.07.2031 Erstellt", not
        ' the stored date and status number.
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) $"{r.Cells(day.Index).FormattedValue} {r.Cells(status.Index).FormattedValue}").ToArray
    End Function

    <Fact>
    Public Sub MyAbsencesAreListedAndTheStatusFilterIsKept()
        RunProgram(Sub(main)
                       Dim f = Open(Of frmAbwesenheit)(main, "miAbwesenheit")
                       Assert.Equal({"01.07.2031 Erstellt", "03.03.2031 Bestätigt"}, Shown(f.dgAbwesenheit, f.cBeginn, f.cStatusFull))
                       ' Unticking the item whose Value is 1 hides the requested absence, so only
                       ' the confirmed one is left.
                       f.ccbStatusFilter.SetItemChecked(f.ccbStatusFilter.Items.Cast(Of CCBoxItem).ToList.FindIndex(Function(c) c.Value = 1), False)
                       Assert.Equal({"03.03.2031 Bestätigt"}, Shown(f.dgAbwesenheit, f.cBeginn, f.cStatusFull))
                       ' Opened again, the window keeps the filter.
                       Item(main, "miAbwesenheit").PerformClick()
                       Dim again = main.MdiChildren.OfType(Of frmAbwesenheit).Last
                       WaitFor(Function() again.dgAbwesenheit.RowCount > 0)
                       Assert.Equal({"03.03.2031 Bestätigt"}, Shown(again.dgAbwesenheit, again.cBeginn, again.cStatusFull))
                   End Sub)
    End Sub

    <Fact>
    Public Sub RequestedAbsenceIsDeletedAndAConfirmedOneGetsADeletionRequest()
        RunProgram(Sub(main)
                       Dim f = Open(Of frmAbwesenheit)(main, "miAbwesenheit")
                       ' Row 1 is done first because the confirmed absence stays in the list.
                       ' Index 0 then still points at the requested absence, which disappears
                       ' next.
                       For Each i In {1, 0}
                           f.dgAbwesenheit.CurrentCell = f.dgAbwesenheit.Rows(i).Cells(f.cBeginn.Index)
                           Assert.Equal({"Um mit dem Löschen fortzufahren, bestätigen Sie bitte mit 'Ja'."}, Messages(Sub() f.tscmdLoeschen.PerformClick()))
                       Next
                       Assert.Equal({"03.03.2031 Löschanfrage"}, Shown(f.dgAbwesenheit, f.cBeginn, f.cStatusFull))
                       ' The confirmed absence (GrundID 2) now has Status 10 and is not deleted.
                       ' The requested one (GrundID 6) keeps Status 1 and is marked Geloschen 2
                       ' rather than removed.
                       Assert.Equal("2 10 0|6 1 2", ChronosTestDb.Exec("SELECT GROUP_CONCAT(CONCAT(GrundID, ' ', Status, ' ', Geloschen) ORDER BY GrundID SEPARATOR '|') FROM sollzeiten_abwesend WHERE MitarbeiterID=@p0", Uid))
                   End Sub)
    End Sub

    <Fact>
    Public Sub MyDeviationsAreListedOnceAndCyclic()
        RunProgram(Sub(main)
                       Dim f = Open(Of frmSollOhneTurnus)(main, "miTurnusabweichungen")
                       ' The rows are sorted before comparing, so the grid's order does not
                       ' matter.
                       Assert.Equal({"05.05.2031 Erstellt", "06.05.2031 Bestätigt"}, Shown(f.dgSollzeiten, f.cDatum, f.cStatusFull).OrderBy(Function(s) s))
                       Assert.Equal(1, f.dgSollzeitenZyklisch.RowCount)
                   End Sub)
    End Sub

    <Fact>
    Public Sub DeviationPlannedFromThePatternIsSaved()
        RunProgram(Sub(main)
                       Dim f = Open(Of frmSollOhneTurnus)(main, "miTurnusabweichungen")
                       ' Vorlage einfügen takes the pattern's 08:00-12:00; the end is changed to 13:00.
                       Dim plan = Sub(d As frmSollOhneTurnusEdit)
                                      d.tscmdTurnusTemplate.PerformClick()
                                      Dim g = d.dgTurnusAbw
                                      ' The end cell is edited as a user would. The text "1300" is
                                      ' stored as 13:00, as the database check shows.
                                      g.CurrentCell = g.Rows(0).Cells(frmSollOhneTurnusEdit.enDG.Ende)
                                      Assert.True(g.BeginEdit(True))
                                      g.EditingControl.Text = "1300"
                                      g.EndEdit()
                                      Assert.Empty(Messages(Sub() d.cmdSpeichern.PerformClick()))
                                  End Sub
                       ' The dialog's steps are queued from its Shown event with BeginInvoke. They
                       ' therefore run after the form has loaded, inside its modal loop.
                       Answer(Of frmSollOhneTurnusEdit)(Sub() f.tscmdNew.PerformButtonClick(), Sub(d) AddHandler d.Shown, Sub() d.BeginInvoke(plan, d))
                       ' The new row lies on today's date. SollArbeitszeit 5 is 13:00 minus 08:00,
                       ' on job 1 with status 2.
                       Assert.Equal("08:00-13:00 1 5 2", ChronosTestDb.Exec("SELECT CONCAT(TIME_FORMAT(Beginn, '%H:%i'), '-', TIME_FORMAT(Ende, '%H:%i'), ' ', TaetigkeitID, ' ', SollArbeitszeit, ' ', Status) FROM sollzeiten_ohneturnus WHERE MitarbeiterID=@p0 AND DATE(Beginn)=CURDATE()", Uid))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SplitLeavesOutARowWithoutEnd()
        RunProgram(Sub(main)
                       Dim f = Open(Of frmSollOhneTurnus)(main, "miTurnusabweichungen")
                       Dim rows As String() = Nothing
                       ' After Vorlage einfügen a row with only a begin of 13:00 is added, then the jobs are split.
                       Dim split = Sub(d As frmSollOhneTurnusEdit)
                                       d.tscmdTurnusTemplate.PerformClick()
                                       Dim g = d.dgTurnusAbw
                                       ' Row 1 is the row after the template row; only its Beginn
                                       ' is set, and its Ende stays empty.
                                       g.CurrentCell = g.Rows(1).Cells(frmSollOhneTurnusEdit.enDG.Beginn)
                                       Assert.True(g.BeginEdit(True))
                                       g.EditingControl.Text = "1300"
                                       g.EndEdit()
                                       ' Finally cancels the dialog even if splitting throws, so
                                       ' ShowDialog returns and the test does not wait forever.
                                       Try
                                           d.tscmdSplitJobs.PerformClick()
                                           ' The rows exclude the grid's new-row placeholder; the
                                           ' split button's Enabled state is appended as the last
                                           ' entry.
                                           rows = g.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) $"{r.Cells(frmSollOhneTurnusEdit.enDG.Beginn).Value}-{r.Cells(frmSollOhneTurnusEdit.enDG.Ende).Value}").Append(d.tscmdSplitJobs.Enabled.ToString).ToArray
                                       Finally
                                           d.cmdCancel.PerformClick()
                                       End Try
                                   End Sub
                       Answer(Of frmSollOhneTurnusEdit)(Sub() f.tscmdNew.PerformButtonClick(), Sub(d) AddHandler d.Shown, Sub() d.BeginInvoke(split, d))
                       ' Only the template row is left, so the begin-only row was dropped, and the
                       ' button stays enabled.
                       Assert.Equal({"08:00-12:00", "True"}, rows)
                   End Sub)
    End Sub

    <Fact>
    Public Sub DayPickedAfterAReadOnlyDayShowsItsStoredState()
        RunProgram(Sub(main)
                       Dim f = Open(Of frmSollOhneTurnus)(main, "miTurnusabweichungen")
                       ' The requested deviation's row is selected so that Edit opens on it.
                       Dim row = f.dgSollzeiten.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(f.cDatum.Index).FormattedValue.ToString = "05.05.2031")
                       f.dgSollzeiten.CurrentCell = row.Cells(f.cDatum.Index)
                       row.Selected = True
                       Dim status As New List(Of String)
                       ' The confirmed 06.05. is read-only; back on 05.05. its one row is shown as stored.
                       Dim pick = Sub(d As frmSollOhneTurnusEdit)
                                      For Each day In {#5/6/2031#, #5/5/2031#}
                                          d.dtpDate.Value = day
                                          ' OnKeyDown is protected, so reflection calls it with
                                          ' Enter, as a key press in the date picker would.
                                          GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(d.dtpDate, {New KeyEventArgs(Keys.Enter)})
                                          status.Add($"{d.txtStatus.Text} {d.ReadOnly}")
                                      Next
                                      d.cmdCancel.PerformClick()
                                  End Sub
                       Answer(Of frmSollOhneTurnusEdit)(Sub() f.tscmdEdit.PerformClick(), Sub(d) AddHandler d.Shown, Sub() d.BeginInvoke(pick, d))
                       ' The confirmed day opens read-only. The requested day, picked afterwards,
                       ' shows its own status and is editable again.
                       Assert.Equal({"Bestätigt True", "Erstellt False"}, status)
                   End Sub)
    End Sub

    <Fact>
    Public Sub PauseOfADayLeavesItsDeletedRowOut()
        ' On 07.05. the row 08:00-12:00 was deleted and replaced by 08:00-13:00; the day holds 5 hours, all of them planned.
        ChronosTestDb.Exec("INSERT INTO sollzeiten_ohneturnus (MitarbeiterID, SollArbeitszeit, SollArbeitszeit_SumTag, Beginn, Ende, TaetigkeitID, Status, Geloschen) VALUES (@p0, 4, 4, '2031-05-07 08:00', '2031-05-07 12:00', 1, 2, 2), (@p0, 5, 5, '2031-05-07 08:00', '2031-05-07 13:00', 1, 2, 0)", Uid)
        ' The query is called directly, without any window.
        Dim day = Query.Turnus.mdlQuery_Turnus.GetSollOhneTurnus_OnDate(Uid, #5/7/2031#)
        ' Only the live 08:00-13:00 row with 5 planned hours counts, so span and planned time
        ' match and Pause is 0.
        Assert.Equal(0.0, CDbl(day.Rows.Cast(Of DataRow).Single()(Query.Turnus.mdlQuery_Turnus.enGetSollOhneTurnus_OnDate.Pause)))
    End Sub

    <Fact>
    Public Sub RequestedDeviationIsDeletedAndAConfirmedOneGetsADeletionRequest()
        RunProgram(Sub(main)
                       Dim f = Open(Of frmSollOhneTurnus)(main, "miTurnusabweichungen")
                       For Each day In {"05.05.2031", "06.05.2031"}
                           Dim row = f.dgSollzeiten.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(f.cDatum.Index).FormattedValue.ToString = day)
                           f.dgSollzeiten.CurrentCell = row.Cells(f.cDatum.Index)
                           row.Selected = True
                           ' Each delete raises exactly one message.
                           Assert.Single(Messages(Sub() f.tscmdLoeschen.PerformClick()))
                       Next
                       Assert.Equal({"06.05.2031 Löschanfrage"}, Shown(f.dgSollzeiten, f.cDatum, f.cStatusFull))
                       ' Only the confirmed deviation is still undeleted, now with Status 10. The
                       ' requested one no longer has Geloschen=0.
                       Assert.Equal("2031-05-06 10", ChronosTestDb.Exec("SELECT GROUP_CONCAT(CONCAT(DATE(Beginn), ' ', Status)) FROM sollzeiten_ohneturnus WHERE MitarbeiterID=@p0 AND Geloschen=0", Uid))
                   End Sub)
    End Sub
End Class
