Imports Chronos.Query.Nachtdienst.mdlQuery_Nachtdienst
Imports Xunit

''' <summary>
''' The fee, rota-template, time-balance, group-booking and report windows, driven through
''' their own controls against chronos_test for company 920 with two employees.
''' </summary>
<Collection("chronos_test")>
Public Class AccountReportWindowsTests
    ''' <summary>
    ''' The company and its two employees are recreated by the constructor before every test.
    ''' </summary>
    Private Const CompanyId As Integer = 920
    Private Const Uid As Integer = 92001
    Private Const Uid2 As Integer = 92002
    Private ReadOnly RotaId As Integer
    Private ReadOnly OldRotaId As Integer

    Public Sub New()
        ChronosTestDb.Use()
        ' Rota days are reached through a join on turnus, so they are deleted before the turnus
        ' rows go in the loop below.
        ChronosTestDb.Exec("DELETE tt FROM turnustag tt JOIN turnus t ON t.ID=tt.TurnusID WHERE t.MitarbeiterID IN (@p0, @p1)", Uid, Uid2)
        For Each t In {"turnus", "abwkonten", "sollzeiten_abwesend", "sollzeiten_ohneturnus", "sz_deviation_rep", "istzeiten", "nachtdienst_taxgr_ma"}
            ChronosTestDb.Exec("DELETE FROM " & t & " WHERE MitarbeiterID IN (@p0, @p1)", Uid, Uid2)
        Next
        For Each t In {"mitarbeiter", "taetigkeit", "nachtdienst_taxgruppen"}
            ChronosTestDb.Exec("DELETE FROM " & t & " WHERE FirmaID=@p0", CompanyId)
        Next
        ' The company is created through the stored function sf_NeueFirma before its employees and
        ' jobs are inserted.
        ChronosTestDb.Exec("SELECT sf_NeueFirma('Testgruppe Auswertungen', @p0, 'T920', 'Testbetrieb 920')", CompanyId)
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, EintrittsDatum) VALUES (@p0, @p2, 'Alt', 'Anna', '2020-01-01'), (@p1, @p2, 'Berg', 'Bernd', '2020-01-01')", Uid, Uid2, CompanyId)
        ' Bernd: a two-week rota in 2023, then from Monday 01.01.2024 one week with Monday 08:00-16:00.
        OldRotaId = CInt(ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Ende, Rythmus, Wochenstunden) VALUES (@p0, '2023-01-02', '2023-12-31', 2, 20); SELECT LAST_INSERT_ID();", Uid2))
        ' This rota has no Ende, and its single rota day is the 8 hours the Durchrechnungsperioden
        ' tests count.
        RotaId = CInt(ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Rythmus, Wochenstunden) VALUES (@p0, '2024-01-01', 1, 8); SELECT LAST_INSERT_ID();", Uid2))
        ChronosTestDb.Exec("INSERT INTO turnustag (TurnusID, TurnusWoche, Tag, SollArbeitszeit, Beginn, Ende, TaetigkeitID) VALUES (@p0, 1, 1, 8, '08:00', '16:00', 1)", RotaId)
        ' The windows are created directly, without a login, so the current user and company are
        ' set here.
        CurrentUser.UserID = 1
        CurrentUser.CompanyID = 1
    End Sub

    <Fact>
    Public Sub FeeEditSavesTheCountOfTheDayAndDeletesItAtZero()
        ' SetFeeGroup sets up the fee group NZ for the company; dgFees then has the row that is
        ' edited below.
        SetFeeGroup(0, CompanyId, "NZ", "Nachtzuschlag")
        Dim day = #7/2/2024#
        Dim f As New frmFeeEdit With {.CompanyId = CompanyId, .UserID = Uid, .Username = "Anna Alt"}
        f.dtpDate.Value = day
        f.Show()
        f.dgFees.Rows(0).Cells(f.cAnzahl.Index).Value = 2
        f.cmdOK.PerformClick()
        Assert.True(f.SomethingSaved)
        Assert.Equal(2, CInt(GetFeeValues(CompanyId, Uid, day).Rows(0)(enGetFeeValues.Anzahl)))
        ' The next day still reads 0, so the count is stored for the chosen day only.
        Assert.Equal(0, CInt(GetFeeValues(CompanyId, Uid, day.AddDays(1)).Rows(0)(enGetFeeValues.Anzahl)))

        f = New frmFeeEdit With {.CompanyId = CompanyId, .UserID = Uid}
        f.dtpDate.Value = day
        f.Show()
        f.dgFees.Rows(0).Cells(f.cAnzahl.Index).Value = 0
        f.cmdOK.PerformClick()
        Dim r = GetFeeValues(CompanyId, Uid, day).Rows(0)
        ' Saving 0 leaves gmID 0 and count 0, so no stored row remains for that day.
        Assert.Equal({0, 0}, {CInt(r(enGetFeeValues.gmID)), CInt(r(enGetFeeValues.Anzahl))})
    End Sub

    <Fact>
    Public Sub MonthFiguresKeepStandbyHoursAndFeeGroupsInAMonthWithoutNightDuty()
        SetFeeGroup(0, CompanyId, "NZ", "Nachtzuschlag")
        Dim job = ChronosTestDb.Exec("INSERT INTO taetigkeit (FirmaID, Name, Bereitschaft, AllIn) VALUES (@p0, 'Rufbereitschaft', 1, 1); SELECT LAST_INSERT_ID();", CompanyId)
        ChronosTestDb.Exec("INSERT INTO istzeiten (MitarbeiterID, IstZeit, Beginn, Ende, TaetigkeitID) VALUES (@p0, 3, '2024-07-02 20:00', '2024-07-02 23:00', @p1)", Uid, job)
        ' The 20:00-23:00 entry on the standby job gives 3 standby hours in a month without night
        ' duty, and the fee group still yields one row.
        Assert.Equal(3.0, CDbl(GetNdBdInMonth(CompanyId, Uid, #7/1/2024#).Rows(0)(enGetNdBdInMonth.Bereitschaftsdienst)))
        Assert.Equal(1, GetFeeValuesInMonth(CompanyId, Uid, #7/1/2024#).Rows.Count)
    End Sub

    <Fact>
    Public Sub TurnusTemplateReturnsTheChosenRotaOfTheChosenEmployee()
        Using f As New frmTurnusTemplate With {._FirmaID = CompanyId}
            f.Show()
            f.cbMitarbeiter.SelectedValue = Uid2
            ' Both of the chosen employee's rotas are listed; row 1 holds the older one, as the
            ' _TurnusID assert shows.
            Assert.Equal(2, f.dgTurnusse.RowCount)
            f.dgTurnusse.CurrentCell = f.dgTurnusse.Rows(1).Cells(0)
            f.cmdOK.PerformClick()
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal(OldRotaId, f._TurnusID)
        End Using
    End Sub

    ''' <summary>
    ''' Bookings of 5 hours five days ago, 2 today and 3 in ten days: the balance up to yesterday is
    ''' 5, and the forecast adds today's and the later booking once each.
    ''' </summary>
    <Fact>
    Public Sub ZADetailsForecastsTheBalanceFromTheAccount()
        Dim today = Now.Date
        For Each b In {(-5, 5), (0, 2), (10, 3)}
            ChronosTestDb.Exec("INSERT INTO abwkonten (MitarbeiterID, GrundID, Tagesdatum, Wert, AbwKommentarID) VALUES (@p0, 3, @p1, @p2, 100)", Uid2, today.AddDays(b.Item1), b.Item2)
        Next
        Using f As New frmZADetails With {.UserID = Uid2, .CompanyId = CompanyId, .Username = "Bernd Berg"}
            f.Show()
            f.tscmdRefresh.PerformClick()
            ' Yesterday's balance is the 5 from five days ago. On day +10 the forecast is 5 + 2 +
            ' 3 = 10, and the grid lists only today and day +10.
            Assert.Equal($"Saldo bis gestern: {5D:F2}", f.sslblSaldo.Text)
            Assert.Equal($"Saldo am {today.AddDays(10):d}: {10D:F2}", f.sslblForecast.Text)
            Assert.Equal({today, today.AddDays(10)}, f.dgDetails.Rows.Cast(Of DataGridViewRow).Select(Function(r) CDate(r.Cells(0).Value)))
        End Using
    End Sub

    <Fact>
    Public Sub GruppenbuchungBooksEveryTickedEmployeeAndDropsAnUntickedOne()
        Using f As New frmGruppenbuchungen With {.CompanyId = CompanyId}
            f.Show()
            f.tscmdNew.PerformClick()
            f.dtpTagesdatum.Value = #3/1/2024#
            f.cbGrund.SelectedValue = CInt(Enums.GrundID.Zeitausgleich)
            f.nudWert.Value = 4.5D
            f.txtKommentar.Text = "Betriebsausflug"
            SetTicks(f, Uid, Uid2)
            f.tscmdSave.PerformClick()
            ' Group bookings are the rows with AbwKommentarID 102, one for each ticked employee,
            ' all under a single group.
            Assert.Equal({$"{Uid} 4.5000 Betriebsausflug", $"{Uid2} 4.5000 Betriebsausflug"}, Booked())
            Assert.Equal(1, f.dgGroups.RowCount)

            ' Saving again with one employee unticked changes the first booking to 2 and drops the
            ' second employee's booking, still under one group.
            SetTicks(f, Uid)
            f.nudWert.Value = 2D
            f.tscmdSave.PerformClick()
            Assert.Equal({$"{Uid} 2.0000 Betriebsausflug"}, Booked())
            Assert.Equal(1, f.dgGroups.RowCount)
        End Using
    End Sub

    Private Shared Sub SetTicks(f As frmGruppenbuchungen, ParamArray uids() As Integer)
        ' Ticks are written into the grid's DataView Checked column as 1 or 0 instead of clicking
        ' the check boxes.
        For Each v As DataRowView In DirectCast(f.dgMitarbeiter.DataSource, DataView)
            v("Checked") = If(uids.Contains(CInt(v("ID"))), 1, 0)
        Next
    End Sub

    Private Shared Function Booked() As String()
        Return CStr(ChronosTestDb.Exec("SELECT GROUP_CONCAT(CONCAT(MitarbeiterID, ' ', Wert, ' ', ManKommentar) ORDER BY MitarbeiterID SEPARATOR '|') FROM abwkonten WHERE MitarbeiterID IN (@p0, @p1) AND AbwKommentarID=102 AND GrundID=3 AND Tagesdatum='2024-03-01' AND Geloschen=0", Uid, Uid2)).Split("|"c)
    End Function

    <Fact>
    Public Sub KrankstandsTageCountsTheDaysInTheMonth()
        ' The first absence begins in the previous month, so only its three days inside the month
        ' count. The two-hour absence with GrundID 4 counts as 1 in the next column.
        ChronosTestDb.Exec("INSERT INTO sollzeiten_abwesend (MitarbeiterID, Beginn, Ende, GrundID, Status) VALUES (@p0, '2024-06-28 00:00', '2024-07-03 23:59', 2, 2), (@p0, '2024-07-10 08:00', '2024-07-10 10:00', 4, 2)", Uid)
        Using f As New frmKrankstandsTage With {.CompanyId = CompanyId}
            f.Show()
            f.tsdpMonth.Selector.SelectedDate = #7/1/2024#
            f.tscmdRefresh.PerformClick()
            Assert.Equal({"ALT, Anna 01.07.2024-03.07.2024 3 0 0", "ALT, Anna 10.07.2024-10.07.2024 0 1 0"},
                         f.dgDaten.Rows.Cast(Of DataGridViewRow).Select(Function(r) $"{r.Cells(0).Value} {r.Cells(3).Value:dd.MM.yyyy}-{r.Cells(4).Value:dd.MM.yyyy} {r.Cells(5).Value} {r.Cells(6).Value} {r.Cells(7).Value}"))
        End Using
    End Sub

    <Fact>
    Public Sub ReportJobSumSumsTheHoursOfTheChosenJob()
        Dim job = CInt(ChronosTestDb.Exec("INSERT INTO taetigkeit (FirmaID, Name, Kurz) VALUES (@p0, 'Schulung', 'S'); SELECT LAST_INSERT_ID();", CompanyId))
        ' The July total for the chosen job is 4 hours plus 0.5 LZ50. The August row and the row
        ' on job 1 are left out.
        ChronosTestDb.Exec("INSERT INTO istzeiten (MitarbeiterID, IstZeit, LZ50, Beginn, Ende, TaetigkeitID) VALUES (@p0, 4, 0.5, '2024-07-05 08:00', '2024-07-05 12:00', @p1), (@p0, 3, 0, '2024-08-05 08:00', '2024-08-05 11:00', @p1), (@p0, 8, 0, '2024-07-08 08:00', '2024-07-08 16:00', 1)", Uid, job)
        Using f As New frmReportJobSum With {.CompanyId = CompanyId}
            f.Show()
            f.tsdpMonth.Selector.SelectedDate = #7/1/2024#
            f.tscbJob.ComboBox.SelectedValue = job
            f.tscmdRefresh.PerformClick()
            Dim sums = f.dgDaten.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) CInt(r.Cells(0).Value), Function(r) r.Cells(4).Value)
            Assert.Equal(4.5, CDbl(sums(Uid)))
            ' The second employee has no hours on the job, so the sum is DBNull rather than 0.
            Assert.Equal(DBNull.Value, sums(Uid2))
        End Using
    End Sub

    <Fact>
    Public Sub DurchrechnungsperiodenShowsThePlannedHoursOfEachEmployee()
        Using f As New frmDurchrechnungsperioden With {.CompanyId = CompanyId}
            f.Show()
            f.tsdpDate.Selector.SelectedDate = #7/1/2024#
            f.tscmdRefresh.PerformClick()
            ' The first employee has no rota and shows 0; the second shows the 8 hours of his
            ' rota's single Monday.
            Assert.Equal({"Alt Anna 0", "Berg Bernd 8"},
                         f.dgDaten.Rows.Cast(Of DataGridViewRow).Select(Function(r) $"{r.Cells(1).Value} {CDec(r.Cells(5).Value):0.##}"))
        End Using
    End Sub

    ''' <summary>
    ''' One-month periods counted from the entry date 01.01.2020: 01.07.2024 begins the July period,
    ''' with Bernd's five Mondays of 8 hours.
    ''' </summary>
    <Fact>
    Public Sub DurchrechnungsperiodenStartsAMonthlyPeriodOnItsFirstDay()
        ' The previous run's kvitem is deleted by its name first, so the rota is linked to only
        ' one monthly period item.
        ChronosTestDb.Exec("DELETE FROM kvitems WHERE FirmaID=@p0 AND Bezeichnung='Monatsdurchrechnung'", CompanyId)
        Dim kv = ChronosTestDb.Exec("INSERT INTO kvitems (FirmaID, Bezeichnung, DrUnit, DrInMonths) VALUES (@p0, 'Monatsdurchrechnung', 2, 1); SELECT LAST_INSERT_ID();", CompanyId)
        ChronosTestDb.Exec("UPDATE turnus SET KVitem=@p0 WHERE ID=@p1", kv, RotaId)
        Using f As New frmDurchrechnungsperioden With {.CompanyId = CompanyId}
            f.Show()
            f.tsdpDate.Selector.SelectedDate = #7/1/2024#
            f.tscmdRefresh.PerformClick()
            ' With a one-month period, the last row covers the whole month: five Mondays of 8
            ' hours make 40.
            Assert.Equal("Berg Bernd 01.07.2024-31.07.2024 40", f.dgDaten.Rows.Cast(Of DataGridViewRow).Select(Function(r) $"{r.Cells(1).Value} {r.Cells(3).Value:dd.MM.yyyy}-{r.Cells(4).Value:dd.MM.yyyy} {CDec(r.Cells(5).Value):0.##}").Last())
        End Using
    End Sub

    ''' <summary>
    ''' A confirmed deviation with a deletion request still counts until it is deleted: a one-time one
    ''' of 2 hours on Monday 08.07.2024 and a cyclic one of 4 hours on Monday 01.07.2024 replace Bernd's 8.
    ''' </summary>
    <Fact>
    Public Sub DurchrechnungsperiodenCountsConfirmedDeviationsWithADeletionRequest()
        Dim job = CInt(ChronosTestDb.Exec("INSERT INTO taetigkeit (FirmaID, Name, Kurz) VALUES (@p0, 'Schulung', 'S'); SELECT LAST_INSERT_ID();", CompanyId))
        ChronosTestDb.Exec("INSERT INTO sollzeiten_ohneturnus (MitarbeiterID, SollArbeitszeit, Beginn, Ende, TaetigkeitID, Status) VALUES (@p0, 2, '2024-07-08 08:00', '2024-07-08 10:00', @p1, 10)", Uid2, job)
        Dim rep = ChronosTestDb.Exec("INSERT INTO sz_deviation_rep (MitarbeiterID, MABestaetigt, ChefBestaetigt, Status) VALUES (@p0, @p1, @p1, 10); SELECT LAST_INSERT_ID();", Uid2, #6/3/2024#)
        ChronosTestDb.Exec("INSERT INTO sz_deviation_rep_meta VALUES (@p0, '2024-07-01', '2024-07-01', 7); INSERT INTO sz_deviation_rep_lines (Sz_Deviation_RepID, Time_Start, Time_End, TaetigkeitID) VALUES (@p0, '10:00', '14:00', @p1)", rep, job)
        Using f As New frmDurchrechnungsperioden With {.CompanyId = CompanyId}
            f.Show()
            For Each d In {(#7/1/2024#, 4), (#7/8/2024#, 2)}
                f.tsdpDate.Selector.SelectedDate = d.Item1
                f.tscmdRefresh.PerformClick()
                Assert.Equal($"Berg Bernd {d.Item2}", f.dgDaten.Rows.Cast(Of DataGridViewRow).Select(Function(r) $"{r.Cells(1).Value} {CDec(r.Cells(5).Value):0.##}").Last())
            Next
        End Using
    End Sub
End Class
