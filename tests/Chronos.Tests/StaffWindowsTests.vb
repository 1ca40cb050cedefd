Imports Base.ShowMessage
Imports Chronos.Absences
Imports Chronos.Query.Mitarbeiter
Imports Xunit

''' <summary>
''' The staff and absence windows, driven through their own controls against chronos_test:
''' an absence request, a deviation confirmation, the employee editor and the employee pickers.
''' Message boxes are answered with Ja/OK and their texts collected.
''' </summary>
<Collection("chronos_test")>
Public Class StaffWindowsTests
    ''' <summary>
    ''' Employee Ulla in company 913 and Anton in company 914. The constructor puts both companies
    ''' in group 913.
    ''' </summary>
    Private Const CompanyId As Integer = 913
    Private Const OtherCompanyId As Integer = 914
    Private Const Uid As Integer = 91301
    Private Const OtherUid As Integer = 91401

    ''' <summary>
    ''' Deviation rows go first, then employees, then companies, since each is reached or joined
    ''' through the next. Every test thus starts with exactly these two companies and two employees.
    ''' </summary>
    Public Sub New()
        ChronosTestDb.Use()
        For Each t In {"sollzeiten_abwesend", "sollzeiten_ohneturnus"}
            ChronosTestDb.Exec("DELETE s FROM " & t & " s JOIN mitarbeiter m ON m.ID=s.MitarbeiterID WHERE m.FirmaID IN (@p0, @p1)", CompanyId, OtherCompanyId)
        Next
        ChronosTestDb.Exec("DELETE FROM mitarbeiter WHERE FirmaID IN (@p0, @p1)", CompanyId, OtherCompanyId)
        ChronosTestDb.Exec("DELETE FROM firma WHERE ID IN (@p0, @p1)", CompanyId, OtherCompanyId)
        ' Both companies get FirmengruppeID 913; the picker test counts on that to see both
        ' employees.
        ChronosTestDb.Exec("INSERT INTO firma (ID, Name, FirmengruppeID) VALUES (@p0, 'Filiale Nord', @p0), (@p1, 'Filiale Süd', @p0)", CompanyId, OtherCompanyId)
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname) VALUES (@p0, @p1, 'Urlaub', 'Ulla'), (@p2, @p3, 'Anders', 'Anton')", Uid, CompanyId, OtherUid, OtherCompanyId)
    End Sub

    ''' <summary>
    ''' Logged on as Ulla herself without admin rights, so the window only files a request.
    ''' </summary>
    <Fact>
    Public Sub RequestedAbsenceIsSavedAsErstelltAndBlocksTheRange()
        LogOn(Uid, False)
        ' A five-day range, from 30 to 34 days ahead.
        Dim von = Now.Date.AddDays(30), bis = von.AddDays(4)
        ' Id 0 opens the window for a new absence.
        Using f As New frmAbwesenheitEdit(0, Uid, "Ulla Urlaub", CompanyId)
            f.Show()
            ' An employee without the confirm right only requests.
            Assert.False(f.ckAutoConfirm.Visible)
            f.cbGrund.SelectedValue = CInt(Enums.GrundID.Urlaub)
            f.dtpBeginn.Value = von
            f.dtpEnde.Value = bis
            f.txtKommentar.Text = "Sommer"
            Assert.Empty(Messages(Sub() f.cmdSpeichern.PerformClick()))
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        ' Single fails unless the save left exactly one absence for Ulla.
        Dim a = Absences.Absences.GetByUserId(Uid).Single()
        Assert.Equal(AbsenceState.Erstellt, a.Status)
        Assert.Equal({von, bis}, {a.Begin, a.End})
        Assert.Equal(Enums.GrundID.Urlaub, a.AbsenceID)
        Assert.Equal("Sommer", a.Comment)

        ' A second request overlapping the first is refused; editing the first one itself is not.
        Using f As New frmAbwesenheitEdit(0, Uid, "Ulla Urlaub", CompanyId)
            f.Show()
            f.cbGrund.SelectedValue = CInt(Enums.GrundID.Krank)
            ' Starting on the first request's last day makes the two ranges share a single day,
            ' which is already enough to be refused.
            f.dtpBeginn.Value = bis
            f.dtpEnde.Value = bis.AddDays(2)
            Assert.Equal({"Im gewählten Zeitraum ist bereits eine Abwesenheit eingetragen."}, Messages(Sub() f.cmdSpeichern.PerformClick()))
        End Using
        ' The window opened on the existing Id may widen that absence's own range by one day
        ' without hitting the overlap check.
        Using f As New frmAbwesenheitEdit(a.Id, Uid, "Ulla Urlaub", CompanyId)
            f.Show()
            Assert.Equal(von, f.dtpBeginn.Value.Date)
            f.dtpEnde.Value = bis.AddDays(1)
            Assert.Empty(Messages(Sub() f.cmdSpeichern.PerformClick()))
        End Using
        Assert.Equal(bis.AddDays(1), Absences.Absences.GetByUserId(Uid).Single().End)
    End Sub

    <Fact>
    Public Sub ConfirmWindowConfirmsDeviationsAndKeepsThemOnADeniedDeletionRequest()
        ' Anton is logged on with admin rights and decides on Ulla's deviations.
        LogOn(OtherUid, True)
        Dim day = Now.Date.AddDays(20)
        ' The rows are 4 hours, from 08:00 to 12:00, with GrundID 4 and a confirmation by the
        ' employee. Day, comment and Status come from the parameters.
        Const ins = "INSERT INTO sollzeiten_ohneturnus (MitarbeiterID, SollArbeitszeit, SollArbeitszeit_SumTag, Beginn, Ende, GrundID, MABestaetigt, Kommentar, Status) VALUES (@p0, 4, 4, @p1, @p2, 4, NOW(), @p3, @p4)"
        ChronosTestDb.Exec(ins, Uid, day.AddHours(8), day.AddHours(12), "Arzttermin", 2)
        ' The second row, one day later, is created with a different Status value from the first.
        ChronosTestDb.Exec(ins, Uid, day.AddDays(1).AddHours(8), day.AddDays(1).AddHours(12), "doch nicht", 10)

        WithMainWindow(Sub()
                           Using f As New frmSollOhneTurnusBestaetigen With {.CompanyId = CompanyId}
                               f.Show()
                               ' The list loads once the window has been shown.
                               Application.DoEvents()
                               Assert.Equal(2, f.dgOnce.RowCount)
                               ' Each decision applies to the current row, so the row is chosen by
                               ' its date before each click.
                               SelectRow(f.dgOnce, day)
                               Assert.Empty(Messages(Sub() f.tscmdAccept.PerformClick()))
                               SelectRow(f.dgOnce, day.AddDays(1))
                               Assert.Empty(Messages(Sub() f.tscmdDeny.PerformClick()))
                               ' Both are done: nothing is left to decide.
                               Assert.Equal(0, f.dgOnce.RowCount)
                           End Using
                       End Sub)
        ' The accepted row gets the confirmed state and, in the next check, a ChefBestaetigt time
        ' later than 1900-01-01.
        Assert.Equal(CInt(Deviations.DeviationState.ChefBestaetigt), CInt(ChronosTestDb.Exec("SELECT Status FROM sollzeiten_ohneturnus WHERE MitarbeiterID=@p0 AND DATE(Beginn)=@p1", Uid, day)))
        Assert.Equal(1, CInt(ChronosTestDb.Exec("SELECT COUNT(*) FROM sollzeiten_ohneturnus WHERE MitarbeiterID=@p0 AND DATE(Beginn)=@p1 AND ChefBestaetigt>'1900-01-01'", Uid, day)))
        ' The denied row is still there, not marked deleted, with the same confirmed state as the
        ' accepted one.
        Assert.Equal(CInt(Deviations.DeviationState.ChefBestaetigt), CInt(ChronosTestDb.Exec("SELECT Status FROM sollzeiten_ohneturnus WHERE MitarbeiterID=@p0 AND DATE(Beginn)=@p1 AND Geloschen=0", Uid, day.AddDays(1))))
    End Sub

    <Fact>
    Public Sub EmployeeSavedInTheEditorReadsBackAndKeepsItsPasswordOnEdit()
        LogOn(OtherUid, True)
        Dim id As Integer
        ' UserID 0 makes the editor create a new employee; after the save it holds the new Id.
        Using f As New frmMitarbeiterEdit With {.UserID = 0, .CompanyId = CompanyId}
            f.Show()
            f.cbAnrede.SelectedValue = 1
            f.txtVorname.Text = "Nora"
            f.txtNachname.Text = "Neu"
            f.txtPLZ.Text = "1010"
            f.txtBenutzername.Text = "nora.neu.913"
            f.txtPasswort.Text = "Geheim1"
            Assert.Empty(Messages(Sub() f.tscmdSpeichern.PerformClick()))
            id = f.UserID
        End Using
        Assert.True(id > 0)
        Dim r = GetMember(id).Rows(0)
        Assert.Equal({"Nora", "Neu", "nora.neu.913"}, {r(enGetMember.Vorname), r(enGetMember.Nachname), r(enGetMember.Benutzername)})
        ' The PLZ typed as text "1010" is compared as a number.
        Assert.Equal({CompanyId, 1010, 1}, {CInt(r(enGetMember.FirmaID)), CInt(r(enGetMember.PLZ)), CInt(r(enGetMember.AnredeID))})
        ' No entry date was entered; the saved row carries today's date.
        Assert.Equal(Now.Date, CDate(r(enGetMember.EintrittsDatum)))

        ' Opened again, the window shows the row; a save that only changes the town keeps the password.
        Using f As New frmMitarbeiterEdit With {.UserID = id, .CompanyId = CompanyId}
            f.Show()
            Assert.Equal("Neu", f.txtNachname.Text)
            f.txtOrt.Text = "Wien"
            Assert.Empty(Messages(Sub() f.tscmdSpeichern.PerformClick()))
        End Using
        Assert.Equal("Wien", GetMember(id).Rows(0)(enGetMember.Ort))
        ' The second save left the password field untouched, and the first password is still
        ' stored.
        Assert.Equal("Geheim1", GetPasswort(id))

        ' A second employee cannot take the same user name.
        Using f As New frmMitarbeiterEdit With {.UserID = 0, .CompanyId = CompanyId}
            f.Show()
            f.txtNachname.Text = "Zweit"
            f.txtBenutzername.Text = "nora.neu.913"
            ' The same user name for another new employee raises exactly this one message.
            Assert.Equal({"Der Benutzername 'nora.neu.913' ist bereits vergeben."}, Messages(Sub() f.tscmdSpeichern.PerformClick()))
        End Using
    End Sub

    <Fact>
    Public Sub EmployeeListShowsAnEmployeeWithoutFunctionUntilItsFilterEntryIsUnticked()
        ChronosTestDb.Use()
        ' Id 91301 is recreated in company 1 with FunktionID 0, so admin of company 1 sees her.
        ' The Finally removes her again.
        ChronosTestDb.Exec("DELETE FROM mitarbeiter WHERE ID=91301; INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, FunktionID, AbteilungID) VALUES (91301, 1, 'Ohne', 'Ulla', 0, 1)")
        Try
            RunProgram(Sub(main)
                           Login(main, "admin", "Chronos2025")
                           ' Verwaltung › Mitarbeiter: Ulla has no function and is listed.
                           Assert.Empty(Messages(Sub()
                                                     Item(main, "miMember").PerformClick()
                                                     ' 40 rounds of 50 ms, about two seconds, during
                                                     ' which the list can load and any message box is
                                                     ' caught.
                                                     For i = 1 To 40 : Application.DoEvents() : Threading.Thread.Sleep(50) : Next
                                                 End Sub))
                           Dim f = main.MdiChildren.OfType(Of frmMitarbeiter).Single
                           ' Rows without a bound item are skipped before the late-bound Nachname
                           ' is read.
                           Dim listed = Function() f.dgMembersList.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.DataBoundItem IsNot Nothing AndAlso CType(r.DataBoundItem, Object).Nachname = "Ohne")
                           Assert.Equal(1, listed())
                           ' Unticking the empty function's entry takes her out of the list at once.
                           Dim leer = f.ccbFunctionFilter.Items.Cast(Of CCBoxItem).ToList.FindIndex(Function(c) c.Value = 0)
                           f.ccbFunctionFilter.SetItemChecked(leer, False)
                           Assert.Equal(0, listed())
                           ' The entry is ticked again so the list is left as it was found.
                           f.ccbFunctionFilter.SetItemChecked(leer, True)
                       End Sub)
        Finally
            ChronosTestDb.Use()
            ChronosTestDb.Exec("DELETE FROM mitarbeiter WHERE ID=91301")
        End Try
    End Sub

    <Fact>
    Public Sub PickersReturnTheTickedEmployees()
        LogOn(OtherUid, True)
        ' Kopieren von...: every company of the group is listed.
        Using f As New MemberListDialogV3(CompanyId, CompanyId)
            f.Show()
            ' Two rows, Ulla and Anton, one from each company of the group.
            Assert.Equal(2, f.dgMitarbeiter.RowCount)
            Dim row = f.dgMitarbeiter.Rows.Cast(Of DataGridViewRow).Single(Function(x) x.Cells(f.cNachname.Index).Value.ToString = "Anders")
            ' Ticking is done by writing 1 into the check column's cell.
            row.Cells(f.cChecked.Index).Value = 1
            Assert.Equal({OtherUid}, f.GetSelected())
        End Using

        ' MemberListV2's Hinzufügen: the picker starts with the list's employees ticked and hands back the new ticks.
        Dim host As New Form
        ' A user control needs a shown host form before its toolbar button can open the picker.
        Dim list As New MemberListV2 With {.CompanyID = CompanyId}
        host.Controls.Add(list)
        host.Show()
        list.SetSelected(New List(Of Integer))
        Dim shown As MemberListDialogV2 = Nothing
        Answer(Of MemberListDialogV2)(Sub() list.tscmdAdd.PerformClick(),
                                      Sub(d)
                                          shown = d
                                          ' Only the first row is ticked; the assert below expects
                                          ' that row to be Ulla.
                                          d.dgMitarbeiter.Rows(0).Cells(d.cChecked.Index).Value = 1
                                          d.tscmdOK.PerformClick()
                                      End Sub)
        Assert.NotNull(shown)
        Assert.Equal({Uid}, list.GetSelected())
        host.Dispose()
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' CurrentUser is filled directly, without a login window, always for company 913. Admin is set
    ''' both as a right and as currently active.
    ''' </summary>
    Private Shared Sub LogOn(userId As Integer, isAdmin As Boolean)
        CurrentUser.FillCurrentUser(New Query.Login.mdlQuery_Login.LoginInfo With {
            .UserId = userId, .Companyid = CompanyId, .Vorname = "Test", .Nachname = "Personal", .IsAdmin = isAdmin, .IsAdminNow = isAdmin})
    End Sub

    ''' <summary>The confirm window updates the main window's request counter.</summary>
    Private Shared Sub WithMainWindow(test As Action)
        Dim main As New frmMain
        ' The confirm window reaches the main window through this shared MDIParent, which is
        ' released again once the test is done.
        GUI.mdlnterface.MDIParent = main
        Try
            test()
        Finally
            main.Dispose()
        End Try
    End Sub

    Private Shared Sub SelectRow(dg As DataGridView, day As Date)
        ' The Tagesdatum column must equal the given midnight date exactly, and Single fails
        ' unless one row matches.
        dg.CurrentCell = dg.Rows.Cast(Of DataGridViewRow).Single(Function(r) CDate(DirectCast(r.DataBoundItem, DataRowView)("Tagesdatum")) = day).Cells(0)
    End Sub

#End Region

End Class
