Imports Xunit

''' <summary>
''' Verwaltung's master-data windows, opened from their menu items as the administrator of the seed
''' company: Funktionen, Tätigkeiten, Zuständigkeiten, Ferien and Verkaufsdaten. Their
''' rows are named "T24 …"; employee 84001 is ours in company 1.
''' </summary>
<Collection("chronos_test")>
Public Class MasterDataTests
    Implements IDisposable
    Private Const Uid As Integer = 84001
    Private ReadOnly Keys As String() = {"General\ActivateDepartments", "General\ActivateResponsibilities"}

    Public Sub New()
        ChronosTestDb.Use()
        ChronosTestDb.Exec("DELETE tt FROM turnustag tt JOIN turnus t ON t.ID=tt.TurnusID WHERE t.MitarbeiterID=@p0; DELETE FROM turnus WHERE MitarbeiterID=@p0; DELETE FROM mitarbeiter WHERE ID=@p0", Uid)
        ChronosTestDb.Exec("DELETE m FROM responsibility_ma m JOIN responsibility r ON r.ID=m.ResponsibilityID WHERE r.FirmaID=1 AND r.Name LIKE 'T24 %'")
        For Each t In {"funktion", "taetigkeit", "abteilung", "responsibility"}
            ChronosTestDb.Exec("DELETE FROM " & t & " WHERE FirmaID=1 AND Name LIKE 'T24 %'")
        Next
        ChronosTestDb.Exec("DELETE FROM schoolvacation WHERE FirmaID=1; DELETE FROM salesperhour WHERE FirmaID=1")
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, FunktionID) VALUES (@p0, 1, 'Stamm', 'Stefan', 1)", Uid)
        For Each k In Keys
            ChronosTestDb.Exec("INSERT INTO firma_settings (FirmaID, `Key`, Value) VALUES (1, @p0, 'True') ON DUPLICATE KEY UPDATE Value='True'", k)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ChronosTestDb.Use()
        ChronosTestDb.Exec("UPDATE firma_settings SET Value='False' WHERE FirmaID=1 AND `Key` IN (@p0, @p1); DELETE FROM mitarbeiter WHERE ID=@p2", Keys(0), Keys(1), Uid)
    End Sub

    ''' <summary>A new function is saved; deleting it is refused while employee 84001 has it, and asked for once he has not.</summary>
    <Fact>
    Public Sub FunktionIsSavedAndDeletedOnlyWhenNoEmployeeHasIt()
        Window(Of frmFunctions)("miFunktionen",
            Sub(f)
                f.tscmdAdd.PerformClick()
                f.txtName.Text = "T24 Funktion"
                f.txtKurz.Text = "T24"
                Assert.Empty(Messages(Sub() f.tscmdSave.PerformClick()))
                Dim id = ChronosTestDb.Exec("SELECT ID FROM funktion WHERE FirmaID=1 AND Name='T24 Funktion' AND Kurz='T24' AND Geloschen=0")
                ChronosTestDb.Exec("UPDATE mitarbeiter SET FunktionID=@p0 WHERE ID=@p1", id, Uid)
                Dim delete = Function() Messages(Sub()
                                                     Pick(f.dgFunctions, id)
                                                     f.tscmdLoeschen.PerformClick()
                                                 End Sub)
                Assert.Equal({"Die ausgewälte Funktion wird noch bei einem oder mehreren Mitarbeitern verwendet und kann daher nicht gelöscht werden."}, delete())
                ChronosTestDb.Exec("UPDATE mitarbeiter SET FunktionID=1 WHERE ID=@p0", Uid)
                Assert.Equal({"Möchten Sie die Funktion 'T24 Funktion' löschen?"}, delete())
                Assert.Equal(2, ChronosTestDb.Exec("SELECT Geloschen FROM funktion WHERE ID=@p0", id))
            End Sub)
    End Sub

    ''' <summary>Deleting a function keeps the new function not yet saved in the same window; the next save writes it.</summary>
    <Fact>
    Public Sub DeletingAFunktionKeepsTheUnsavedNewOne()
        ChronosTestDb.Exec("INSERT INTO funktion (FirmaID, Name) VALUES (1, 'T24 Alt')")
        Window(Of frmFunctions)("miFunktionen",
            Sub(f)
                Dim id = ChronosTestDb.Exec("SELECT ID FROM funktion WHERE FirmaID=1 AND Name='T24 Alt'")
                f.tscmdAdd.PerformClick()
                f.txtName.Text = "T24 Neu"
                Messages(Sub()
                             Pick(f.dgFunctions, id)
                             f.tscmdLoeschen.PerformClick()
                         End Sub)
                Assert.Empty(Messages(Sub() f.tscmdSave.PerformClick()))
                Assert.Equal(1L, ChronosTestDb.Exec("SELECT COUNT(*) FROM funktion WHERE FirmaID=1 AND Name='T24 Neu' AND Geloschen=0"))
            End Sub)
    End Sub

    ''' <summary>A new activity is saved; deleting it is refused while a rota line has it, and asked for once none has.</summary>
    <Fact>
    Public Sub TaetigkeitIsSavedAndDeletedOnlyWhenNoRotaHasIt()
        Window(Of frmJobs)("miTaetigkeiten",
            Sub(f)
                f.tscmdAdd.PerformClick()
                f.txtName.Text = "T24 Tätigkeit"
                Assert.Empty(Messages(Sub() f.tscmdSave.PerformClick()))
                Dim id = ChronosTestDb.Exec("SELECT ID FROM taetigkeit WHERE FirmaID=1 AND Name='T24 Tätigkeit' AND Geloschen=0")
                Dim rota = ChronosTestDb.Exec("INSERT INTO turnus (MitarbeiterID, Beginn, Rythmus) VALUES (@p0, CURDATE(), 1); SELECT LAST_INSERT_ID();", Uid)
                ChronosTestDb.Exec("INSERT INTO turnustag (TurnusID, TurnusWoche, Tag, Beginn, Ende, TaetigkeitID) VALUES (@p0, 1, 1, '08:00', '12:00', @p1)", rota, id)
                Dim delete = Function() Messages(Sub()
                                                     Pick(f.dgJobs, id)
                                                     f.tscmdLoeschen.PerformClick()
                                                 End Sub)
                Assert.Equal({"Die ausgewählte Tätigkeit wird noch in einem oder mehreren Turnussen verwendet und kann daher nicht gelöscht werden."}, delete())
                ChronosTestDb.Exec("DELETE FROM turnustag WHERE TurnusID=@p0", rota)
                Assert.Equal({"Möchten Sie die Tätigkeit 'T24 Tätigkeit' löschen?"}, delete())
                Assert.Equal(2, ChronosTestDb.Exec("SELECT Geloschen FROM taetigkeit WHERE ID=@p0", id))
            End Sub)
    End Sub

    ''' <summary>Closing with a new activity without a name and answering Ja: the save is refused and the window stays open.</summary>
    <Fact>
    Public Sub TaetigkeitWithoutNameKeepsTheWindowOpenOnClose()
        Window(Of frmJobs)("miTaetigkeiten",
            Sub(f)
                f.tscmdAdd.PerformClick()
                Assert.Contains(Messages(Sub() f.Close()), Function(t) t.Contains("hat keinen Namen"))
                Assert.False(f.IsDisposed)
                f.txtName.Text = "T24 Spät"
                Assert.Empty(Messages(Sub() f.tscmdSave.PerformClick()))
            End Sub)
    End Sub

    ''' <summary>frmTaetigkeit (no menu opens it) closes untouched without asking; once a job loaded without a color gets one, closing asks to save and Ja saves it.</summary>
    <Fact>
    Public Sub TaetigkeitColorsAskToSaveOnCloseOnlyAfterAChange()
        ChronosTestDb.Exec("INSERT INTO taetigkeit (FirmaID, Name) VALUES (1, 'T24 Ohne Farbe')")
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Dim open = Function()
                                      Dim f = CType(main.OpenMDIChild_Once(New frmTaetigkeit), frmTaetigkeit)
                                      For i = 1 To 3 : Application.DoEvents() : Next
                                      Return f
                                  End Function
                       Assert.Empty(Messages(Sub() open().Close()))
                       Dim t = open()
                       t.dgTaetigkeiten.Rows.Cast(Of DataGridViewRow).Single(Function(r) "T24 Ohne Farbe".Equals(r.Cells(2).Value)).Cells(3).Value = Color.Red.ToArgb
                       Assert.Equal({"Änderungen wurden nicht gespeichert."}, Messages(Sub() t.Close()))
                   End Sub)
        Assert.Equal(Color.Red.ToArgb, ChronosTestDb.Exec("SELECT Farbe FROM taetigkeit WHERE FirmaID=1 AND Name='T24 Ohne Farbe'"))
    End Sub

    ''' <summary>In frmTaetigkeit an edit of only the short name, or of only Min. Anz., makes closing ask to save, and Ja saves it.</summary>
    <Fact>
    Public Sub TaetigkeitKurzOrMinAnzEditAsksToSaveOnClose()
        ChronosTestDb.Exec("INSERT INTO taetigkeit (FirmaID, Name) VALUES (1, 'T24 Kurz')")
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       For Each edit In {(5, CObj("TK")), (7, CObj(2))}
                           Dim t = CType(main.OpenMDIChild_Once(New frmTaetigkeit), frmTaetigkeit)
                           For i = 1 To 3 : Application.DoEvents() : Next
                           t.dgTaetigkeiten.Rows.Cast(Of DataGridViewRow).Single(Function(r) "T24 Kurz".Equals(r.Cells(2).Value)).Cells(edit.Item1).Value = edit.Item2
                           Assert.Equal({"Änderungen wurden nicht gespeichert."}, Messages(Sub() t.Close()))
                       Next
                   End Sub)
        Assert.Equal("TK 2", ChronosTestDb.Exec("SELECT CONCAT(Kurz, ' ', MinAnz) FROM taetigkeit WHERE FirmaID=1 AND Name='T24 Kurz'"))
    End Sub

    ''' <summary>A click on the header of frmTaetigkeit's color column opens no color dialog, so closing asks nothing.</summary>
    <Fact>
    Public Sub TaetigkeitColorHeaderClickOpensNoColorDialog()
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Dim t = CType(main.OpenMDIChild_Once(New frmTaetigkeit), frmTaetigkeit)
                       For i = 1 To 3 : Application.DoEvents() : Next
                       Dim dialogs As New List(Of String)
                       ' .NET raises CellClick with row -1 for a header click; Mono raises none, so the form's handler gets it directly.
                       Answer(Of Form)(Sub() GetType(frmTaetigkeit).GetMethod("dgTaetigkeiten_CellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(t, {t.dgTaetigkeiten, New DataGridViewCellEventArgs(t.cFarbe.Index, -1)}),
                                       Sub(d)
                                           If d.GetType().Namespace <> "System.Windows.Forms" Then Return
                                           dialogs.Add(d.Text)
                                           d.Close()
                                       End Sub)
                       Assert.Empty(dialogs)
                       Assert.Empty(Messages(Sub() t.Close()))
                   End Sub)
    End Sub

    ''' <summary>A new responsibility with employee 84001 picked in the employee list is saved with him.</summary>
    <Fact>
    Public Sub NewResponsibilityIsSavedWithItsEmployee()
        Window(Of frmResponsibilities)("miResponsibilities",
            Sub(f)
                f.tscmdNew.PerformClick()
                f.txtName.Text = "T24 Zuständigkeit"
                Answer(Of MemberListDialogV2)(Sub() f.mlMitarbeiter.tscmdAdd.PerformClick(),
                                              Sub(d)
                                                  d.dgMitarbeiter.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells(0).Value) = Uid).Cells(1).Value = 1
                                                  d.tscmdOK.PerformClick()
                                              End Sub)
                Assert.Empty(Messages(Sub() f.tscmdSave.PerformClick()))
            End Sub)
        Assert.Equal(Uid.ToString, ChronosTestDb.Exec("SELECT GROUP_CONCAT(m.MitarbeiterID) FROM responsibility r JOIN responsibility_ma m ON m.ResponsibilityID=r.ID WHERE r.FirmaID=1 AND r.Name='T24 Zuständigkeit' AND r.Geloschen=0"))
    End Sub

    ''' <summary>Neu opens the holiday dialog; the holiday it saves is in the list.</summary>
    <Fact>
    Public Sub NewSchoolHolidayIsSavedAndListed()
        Window(Of frmSchoolvacations)("miFerien",
            Sub(f)
                Answer(Of frmSchoolvacationEdit)(Sub() f.tscmdNew.PerformClick(),
                                                 Sub(d)
                                                     d.dtpBeginn.Value = #7/6/2030#
                                                     d.dtpEnde.Value = #8/18/2030#
                                                     d.txtKommentar.Text = "T24 Sommerferien"
                                                     d.cmdSpeichern.PerformClick()
                                                 End Sub)
                Dim row = f.dgData.Rows.Cast(Of DataGridViewRow).Single
                Assert.Equal({#7/6/2030#, #8/18/2030#, CObj("T24 Sommerferien")}, {row.Cells(2).Value, row.Cells(3).Value, row.Cells(4).Value})
            End Sub)
        Assert.Equal("2030-07-06 2030-08-18", ChronosTestDb.Exec("SELECT CONCAT(Beginn, ' ', Ende) FROM schoolvacation WHERE FirmaID=1 AND Geloschen=0"))
    End Sub

    ''' <summary>Öffnen reads a CSV of hourly sales picked in the file dialog, Importieren stores them for the company, today's hours that have begun included.</summary>
    <Fact>
    Public Sub SalesCsvIsImported()
        Dim day = Today.AddDays(-1)
        Dim csv = IO.Path.Combine(IO.Path.GetTempPath(), "verkauf-t24.csv")
        IO.File.WriteAllLines(csv, {$"{day:dd.MM.yyyy} 09:00;12", $"{day:dd.MM.yyyy} 10:00;7", $"{Today:dd.MM.yyyy} {Now.Hour}:00;5", "Summe;24"})
        Window(Of frmPersonalplanung)("miImpSalesPerHour",
            Sub(f)
                Answer(Of Form)(Sub() f.tscmdLoad.PerformClick(),
                                Sub(d)
                                    If d.GetType().Namespace <> "System.Windows.Forms" Then Return
                                    Descendants(d).OfType(Of ComboBox).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = csv
                                    Descendants(d).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                                End Sub)
                Assert.Empty(Messages(Sub() f.tscmdImport.PerformClick()))
            End Sub)
        IO.File.Delete(csv)
        Assert.Equal("9:12,10:7", ChronosTestDb.Exec("SELECT GROUP_CONCAT(CONCAT(Hour, ':', Amount) ORDER BY Hour) FROM salesperhour WHERE FirmaID=1 AND Date=@p0", day))
        Assert.Equal($"{Now.Hour}:5", ChronosTestDb.Exec("SELECT GROUP_CONCAT(CONCAT(Hour, ':', Amount)) FROM salesperhour WHERE FirmaID=1 AND Date=@p0", Today))
    End Sub

#Region "Helpers"

    ''' <summary>Logs in as the administrator, opens the window of the Verwaltung item and runs test once it has loaded.</summary>
    Private Shared Sub Window(Of T As Form)(menuItem As String, test As Action(Of T))
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Item(main, menuItem).PerformClick()
                       Dim f = main.MdiChildren.OfType(Of T).Single
                       For i = 1 To 3 : Application.DoEvents() : Next ' Shown loads the window's data
                       test(f)
                   End Sub)
        ChronosTestDb.Use()
    End Sub

    ''' <summary>Makes the grid row of the record with this ID the current one.</summary>
    Private Shared Sub Pick(grid As DataGridView, id As Object)
        grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) id.Equals(r.Cells(0).Value)).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
    End Sub

#End Region

End Class
