Imports Xunit

''' <summary>
''' Benutzer › Zeitterminal and Benutzer › Ein-/Ausbuchen for an employee of the seed company who
''' logs in himself (selbst21), against chronos_test.
''' </summary>
<Collection("chronos_test")>
Public Class TimeTerminalTests
    Implements IDisposable
    ''' <summary>
    ''' The same employee as the pattern test in the time sheet tests.
    ''' </summary>
    Private Const Uid As Integer = 81001
    ''' <summary>
    ''' The constructor writes '0' for company 1 and Dispose writes '1', both with REPLACE INTO, so
    ''' the row exists afterwards either way.
    ''' </summary>
    Private Const DelSetting As String = "General\BlockTerminalDel"

    ''' <summary>
    ''' Called by xUnit before each test, with Dispose after it; clears the employee's times, raw
    ''' bookings and settings.
    ''' </summary>
    Public Sub New()
        ChronosTestDb.Use()
        For Each t In {"istzeiten", "istzeiten_imp", "sollzeiten_ohneturnus", "usr_settings"}
            ChronosTestDb.Exec("DELETE FROM " & t & " WHERE MitarbeiterID=@p0", Uid)
        Next
        ' Sina with her pattern; the company lets its employees delete a day's times.
        ChronosTestDb.AddSelbst(Uid)
        ChronosTestDb.Exec("REPLACE INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, '0')", DelSetting)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ChronosTestDb.Use()
        ChronosTestDb.Exec("REPLACE INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, '1')", DelSetting)
    End Sub

    <Fact>
    Public Sub TodayIsConfirmedDeletedAndConfirmedAgainWithSeveralDays()
        RunProgram(Sub(main)
                       Login(main, "selbst21", "Selbst2025")
                       Item(main, "miTerminal").PerformClick()
                       ' Last picks the most recently added terminal window if more than one is
                       ' open.
                       Dim t = main.MdiChildren.OfType(Of frmZeitterminalV2).Last
                       WaitFor(Function() t.dgTerminal.RowCount > 1)
                       ' The row index is looked up again on each call, because the grid reloads
                       ' after a click.
                       Dim today = Function() t.dgTerminal.Rows.Cast(Of DataGridViewRow).Single(Function(r) Equals(r.Cells(t.cDatum.Index).Value, Now.Date)).Index
                       ' GROUP_CONCAT over no rows gives NULL, which comes back as DBNull.Value
                       ' once the times are deleted.
                       Dim booked = Function() ChronosTestDb.Exec("SELECT GROUP_CONCAT(CONCAT(TIME_FORMAT(Beginn, '%H:%i'), '-', TIME_FORMAT(Ende, '%H:%i'))) FROM istzeiten WHERE MitarbeiterID=@p0 AND DATE(Beginn)=CURDATE()", Uid)
                       ' Confirming today books the pattern's 08:00-12:00 without a message.
                       Assert.Empty(Messages(Sub() ClickCell(t.dgTerminal, today(), t.cOK.Index)))
                       Assert.Equal("08:00-12:00", booked())
                       Assert.Equal("Bestätigt", t.dgTerminal.Rows(today()).Cells(t.cOK.Index).Value)
                       Assert.Equal({"Sollen die hinterlegten Zeiten gelöscht werden? "}, Messages(Sub() ClickCell(t.dgTerminal, today(), t.cDel.Index)))
                       Assert.Equal(DBNull.Value, booked())
                       ' Accepting days books today again; the one message names today's date.
                       Assert.Contains($"{Now:dd.MM.yyyy}", Messages(Sub() t.tscmdAcceptDays.PerformClick()).Single)
                       Assert.Equal("08:00-12:00", booked())
                   End Sub)
    End Sub

    <Fact>
    Public Sub SecondPatternFromTheSameDayReplacesTheFirst()
        ChronosTestDb.AddPattern(Uid, 4, "13:00", "17:00")
        Dim days = Query.Terminal.mdlQuery_Terminal.GetZeitterminalV2(Uid, #1/6/2025#, #1/12/2025#)
        Assert.Equal(7, days.Count)
        Assert.All(days, Sub(d) Assert.Equal("13:00 - 17:00", d.Turnuszeit))
    End Sub

    ''' <summary>
    ''' Sets the current cell, then calls the protected OnCellClick through reflection, so the
    ''' grid's CellClick handlers run as on a mouse click.
    ''' </summary>
    Private Shared Sub ClickCell(g As DataGridView, row As Integer, col As Integer)
        g.CurrentCell = g.Rows(row).Cells(col)
        GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New DataGridViewCellEventArgs(col, row)})
    End Sub

    <Fact>
    Public Sub KommenAndGehenAreBookedOnceEach()
        RunProgram(Sub(main)
                       Assert.Empty(Login(main, "selbst21", "Selbst2025"))
                       Item(main, "miEchtzeitTerminal").PerformClick()
                       Dim f = main.MdiChildren.OfType(Of frmEchtzeitTerminal).Single
                       Assert.Empty(Messages(Sub() f.EchtzeitErfassung1.cmdLogIn.PerformClick()))
                       ' A second Kommt while present is refused with a message.
                       Assert.Equal({"Sie sind bereits anwesend. Bitte buchen Sie sich zuerst aus."}, Messages(Sub() f.EchtzeitErfassung1.cmdLogIn.PerformClick()))
                       Assert.Empty(Messages(Sub() f.EchtzeitErfassung1.cmdLogOff.PerformClick()))
                       Assert.StartsWith("'Geht'-Buchung erfolgreich.", f.EchtzeitErfassung1.lblStatus.Text)
                       ' The raw bookings in ID order: one Kommt (1), then one Geht (2).
                       Assert.Equal("1,2", ChronosTestDb.Exec("SELECT GROUP_CONCAT(KoGe ORDER BY ID) FROM istzeiten_imp WHERE MitarbeiterID=@p0", Uid))
                   End Sub)
    End Sub
End Class
