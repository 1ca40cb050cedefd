Imports Xunit

''' <summary>
''' Verwaltung › Mitarbeiter › Turnus (frmTurnusV3) as the administrator against chronos_test, for
''' two employees of the seed company: Dora's pattern (Mon–Fri 08:00–16:00 from 07.01.2030) is
''' copied, Emil's (Mon 06:00–14:00) is copied over to Dora, and the copy is deleted again.
''' </summary>
<Collection("chronos_test")>
Public Class DutyPatternTests
    Private Const Dora As Integer = 81002
    Private Const Emil As Integer = 81003

    Public Sub New()
        ChronosTestDb.Use()
        ChronosTestDb.Exec("DELETE tt FROM turnustag tt JOIN turnus t ON t.ID=tt.TurnusID WHERE t.MitarbeiterID IN (@p0, @p1); DELETE FROM turnus WHERE MitarbeiterID IN (@p0, @p1); DELETE FROM mitarbeiter WHERE ID IN (@p0, @p1)", Dora, Emil)
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, TaetigkeitID, FunktionID, AbteilungID, EintrittsDatum) VALUES (@p0, 1, 'Dienst', 'Dora', 1, 2, 1, '2020-01-01'), (@p1, 1, 'Dienst', 'Emil', 1, 2, 1, '2020-01-01')", Dora, Emil)
        For Each r In {(Dora, 40, "'08:00', '16:00', 1 FROM seq_1_to_5"), (Emil, 8, "'06:00', '14:00', 1 FROM seq_1_to_1")}
            Dim rota = ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Rythmus, Wochenstunden, DateUpdate) VALUES (@p0, '2030-01-07', 1, @p1, NOW()); SELECT LAST_INSERT_ID();", r.Item1, r.Item2)
            ChronosTestDb.Exec("INSERT INTO turnustag (TurnusID, TurnusWoche, WeekOrder, Tag, SollArbeitszeit, Beginn, Ende, TaetigkeitID) SELECT @p0, 1, 1, seq, 8, " & r.Item3, rota)
        Next
    End Sub

    <Fact>
    Public Sub PatternIsCopiedFromTheShownOneAndFromAnotherEmployeeAndDeleted()
        RunProgram(Sub(main)
                       Dim t = OpenDorasPattern(main)
                       Dim saved = Function() ChronosTestDb.Exec("SELECT GROUP_CONCAT(CONCAT(DATE_FORMAT(t.Beginn, '%d.%m.'), ' ', (SELECT GROUP_CONCAT(CONCAT(tt.Tag, TIME_FORMAT(tt.Beginn, '-%H')) ORDER BY tt.Tag) FROM turnustag tt WHERE tt.TurnusID=t.ID)) ORDER BY t.Beginn SEPARATOR ' | ') FROM turnus t WHERE t.MitarbeiterID=@p0", Dora)
                       ' Neu › Kopie von aktuell Angezeigtem, from 04.02.2030.
                       t.tscmdNewCopyThis.PerformClick()
                       t.dtpTurnusStart.Value = #2/4/2030#
                       Assert.Empty(Messages(Sub() t.tscmdSave.PerformClick()))
                       ' Neu › Kopie von anderem Mitarbeiter: Emil's pattern.
                       Dim copyEmil = Sub() Answer(Of frmTurnusTemplate)(Sub() t.tscmdNewCopyMA.PerformClick(),
                                                                         Sub(d) AddHandler d.Shown, Sub()
                                                                                                        d.cbMitarbeiter.SelectedValue = Emil
                                                                                                        d.dgTurnusse.CurrentCell = d.dgTurnusse.Rows(0).Cells(0)
                                                                                                        d.cmdOK.PerformClick()
                                                                                                    End Sub)
                       ' Rückgängig brings back Dora's shown copy, not Emil's pattern with his ID.
                       Dim own = t._TurnusID
                       copyEmil()
                       t.tscmdRefresh.PerformClick()
                       Assert.Equal(own, t._TurnusID)
                       ' Copied again and saved from 04.03.2030.
                       copyEmil()
                       t.dtpTurnusStart.Value = #3/4/2030#
                       Assert.Empty(Messages(Sub() t.tscmdSave.PerformClick()))
                       Assert.Equal("07.01. 1-08,2-08,3-08,4-08,5-08 | 04.02. 1-08,2-08,3-08,4-08,5-08 | 04.03. 1-06", saved())
                       ' Löschen: the shown copy goes.
                       Assert.Single(Messages(Sub() t.tscmdLoeschen.PerformClick()))
                       Assert.Equal("07.01. 1-08,2-08,3-08,4-08,5-08 | 04.02. 1-08,2-08,3-08,4-08,5-08", saved())
                   End Sub)
    End Sub

    <Fact>
    Public Sub LoweringTheRhythmLeavesTheRemovedWeekOutOfTheTotal()
        ' Dora's pattern gets a second week like the first: 80 of 80 hours in two weeks.
        ChronosTestDb.Exec("UPDATE turnus SET Rythmus=2 WHERE MitarbeiterID=@p0; INSERT INTO turnustag (TurnusID, TurnusWoche, WeekOrder, Tag, SollArbeitszeit, Beginn, Ende, TaetigkeitID) SELECT tt.TurnusID, 2, 2, tt.Tag, tt.SollArbeitszeit, tt.Beginn, tt.Ende, tt.TaetigkeitID FROM turnustag tt JOIN turnus t ON t.ID=tt.TurnusID WHERE t.MitarbeiterID=@p0", Dora)
        RunProgram(Sub(main)
                       Dim t = OpenDorasPattern(main)
                       ' Bearbeiten, then the rhythm goes down to one week.
                       t.tscmdEdit.PerformClick()
                       t.nudRythm.Value = 1
                       Assert.Equal("40,00 / 40,00", t.lblSZTurnusSum.Text)
                       Assert.True(t.tscmdSave.Enabled)
                   End Sub)
    End Sub

    ''' <summary>Logs in as the administrator and opens Dora's pattern from Verwaltung › Mitarbeiter › Turnus.</summary>
    Private Shared Function OpenDorasPattern(main As frmMain) As frmTurnusV3
        Login(main, "admin", "Chronos2025")
        Item(main, "miMember").PerformClick()
        WaitFor(Function() main.MdiChildren.OfType(Of frmMitarbeiter).Any(Function(f) f.dgMembersList.RowCount > 1))
        Dim list = main.MdiChildren.OfType(Of frmMitarbeiter).Single
        list.dgMembersList.CurrentCell = list.dgMembersList.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, Object).Id = Dora).Cells(1)
        ' The list drops a click within half a second of its opening.
        Threading.Thread.Sleep(600)
        Assert.Empty(Messages(Sub() list.tscmdTurnus.PerformButtonClick()))
        Return main.MdiChildren.OfType(Of frmTurnusV3).Single
    End Function
End Class
