Imports System.Reflection
Imports System.Windows.Forms.Calendar
Imports Base.Extensions
Imports Xunit

''' <summary>
''' An appointment made in Benutzer › Terminkalender and saved with the window's own save button comes
''' back from chronos_test for its week and only there. Test data: company 940 in a company group of its own and
''' its administrator 94001; saving needs the Professional edition, which the test writes for that company after
''' the Standard edition was refused.
''' </summary>
<Collection("chronos_test")>
Public Class TerminkalenderTests
    Private Const CompanyId As Integer = 940, Uid As Integer = 94001

    <Fact>
    Public Sub AppointmentSavedInTheCalendarLoadsBackForItsWeekOnly()
        ChronosTestDb.Use()
        ChronosTestDb.Exec("SELECT sf_NeueFirma('Testgruppe Kalender', @p0, 'T940', 'Kalenderbetrieb')", CompanyId)
        ChronosTestDb.Exec("DELETE FROM cal_item WHERE LastEditor_MitarbeiterID=@p0; DELETE FROM admin WHERE MitarbeiterID=@p0; DELETE FROM mitarbeiter WHERE ID=@p0", Uid)
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, Benutzername, Passwort) VALUES (@p0, @p1, 'Kalender', 'Karla', 'karla', 'Karla2025'); INSERT INTO admin (AdminFirmaID, MitarbeiterID) VALUES (@p1, @p0)", Uid, CompanyId)
        ChronosTestDb.Exec("UPDATE firma SET Edition=@p1, IsLockedOut=0 WHERE ID=@p0", CompanyId, CInt(SoftwareEdition.Standard))
        ' Logged on as frmLogin does it.
        CurrentUser.FillCurrentUser(Query.Login.GetLoginInfo("karla", CompanyId))
        Chronos.Settings.Settings.Load(Chronos.Settings.Settings.SettingsOptions.UserAndCompany)
        Edition.Load()

        Dim wednesday = Today.ToStartOfWeek.AddDays(2)
        Dim f As New frmTerminkalender With {.Size = New Size(1000, 800)}
        Try
            f.Show()
            Application.DoEvents()
            f.tscbZeitspanne.SelectedIndex = 0   ' Woche

            ' A click on Wednesday 10:00 (day columns right of the hour labels, one row an hour), then a new appointment there.
            Dim cal = f.Cal
            cal.ItemAt(Point.Empty)
            Dim rowH = cal.Font.Height + 6, hoursW = TextRenderer.MeasureText("00:00", cal.Font).Width + 8
            Dim sb = cal.Controls.OfType(Of VScrollBar).Single
            Dim daysW = cal.ClientSize.Width - hoursW - If(sb.Visible, sb.Width, 0)
            Dim p As New Point(hoursW + daysW * 5 \ 14, 2 * rowH + 4 + 10 * rowH + rowH \ 2 - If(sb.Visible, sb.Value, 0))
            GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cal, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
            cal.CreateItemOnSelection("Teambesprechung", False)
            Dim made = cal.GetSelectedItems.Single
            Assert.Equal((wednesday.AddHours(10), wednesday.AddHours(11)), (made.StartDate, made.EndDate))
            made.Body = "Raum 2"   ' as frmTermin hands it back
            f.miRed.PerformClick()
            Assert.Equal("Karla Kalender", made.LastEditor)

            ' Standard edition: the save is refused and nothing is written.
            Assert.Contains("Professional", Assert.Single(Answer(Sub() f.tscmdSave.PerformClick())))
            Assert.Equal(0L, ChronosTestDb.Exec("SELECT COUNT(*) FROM cal_item WHERE LastEditor_MitarbeiterID=@p0", Uid))

            ChronosTestDb.Exec("UPDATE firma SET Edition=@p1 WHERE ID=@p0", CompanyId, CInt(SoftwareEdition.Professional))
            Edition.Load()
            Assert.Empty(Answer(Sub() f.tscmdSave.PerformClick()))
            ' After the save the appointment carries its row's ID, so a later edit updates that row.
            Assert.True(cal.Items.Single(Function(i) i.Text = "Teambesprechung").ItemID > 0)

            f.tscmdRefresh.PerformClick()
            Dim loaded = Assert.Single(cal.Items.Where(Function(i) i.ItemID > 0))
            Assert.NotSame(made, loaded)
            Assert.Equal((wednesday.AddHours(10), wednesday.AddHours(11), "Teambesprechung", "Raum 2", Color.Red.ToArgb, Uid),
                         (loaded.StartDate, loaded.EndDate, loaded.Text, loaded.Body, loaded.BackgroundColor.ToArgb, loaded.LastEditorID))
            Assert.True(loaded.inDatabase AndAlso loaded.IsSaved)

            ' Its subject edited in place (F2, Enter) names the user as last editor, with the time of the edit.
            Dim edited = Now
            GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cal, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cal, {New KeyEventArgs(Keys.F2)})
            Dim box = cal.Controls.OfType(Of TextBox).Single
            box.Text = "Teamrunde"
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {New KeyEventArgs(Keys.Enter)})
            Assert.Equal(("Teamrunde", "Karla Kalender", Uid), (loaded.Text, loaded.LastEditor, loaded.LastEditorID))
            Assert.True(loaded.DateUpdate >= edited)

            ' The following week does not show it.
            f.MV.SelectionEnd = f.MV.SelectionEnd.AddDays(7)
            f.MV.SelectionStart = f.MV.SelectionStart.AddDays(7)
            Assert.Equal(wednesday.AddDays(5), cal.ViewStart)
            Assert.DoesNotContain(cal.Items, Function(i) i.ItemID > 0)
        Finally
            Answer(Sub() f.Dispose())
            ChronosTestDb.Exec("UPDATE firma SET Edition=0 WHERE ID=@p0", CompanyId)
            Edition.Load()
            CurrentUser.IsLoggedOn = False
        End Try
    End Sub

    ''' <summary>The texts of the message boxes shown while action runs; each is answered with Nein (or OK).</summary>
    Private Shared Function Answer(action As Action) As List(Of String)
        Dim texts As New List(Of String)
        ProgramDriver.Answer(Of Base.frmMsgForm)(action, Sub(m)
                                                            texts.Add(m.Controls.Find("lblText", True).Single.Text)
                                                            m.Controls.Find("cmd1", True).Concat(m.Controls.Find("cmd2", True)).OfType(Of Button).First(Function(b) b.Visible AndAlso {"Nein", "OK"}.Contains(b.Text)).PerformClick()
                                                        End Sub)
        Return texts
    End Function
End Class
