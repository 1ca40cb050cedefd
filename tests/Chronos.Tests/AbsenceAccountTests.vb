Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' Verwaltung › Mitarbeiter › Abwesenheitskonten (frmAbwKonto) as admin in company 1 against
''' chronos_test: Carla's vacation account gets a carry-over and a manual correction and is printed.
''' </summary>
<Collection("chronos_test")>
Public Class AbsenceAccountTests
    ''' <summary>
    ''' The constructor deletes this employee's account rows and the employee, then inserts the
    ''' employee again. Each test therefore starts with no bookings, whatever an earlier run left
    ''' behind.
    ''' </summary>
    Private Const Carla As Integer = 83003

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so this reset runs before every test.
    ''' </summary>
    Public Sub New()
        ChronosTestDb.Use()
        ChronosTestDb.Exec("DELETE FROM abwkonten WHERE MitarbeiterID=@p0; DELETE FROM mitarbeiter WHERE ID=@p0", Carla)
        ChronosTestDb.Exec("INSERT INTO mitarbeiter (ID, FirmaID, Nachname, Vorname, TaetigkeitID, EintrittsDatum) VALUES (@p0, 1, 'T23 Conrad', 'Carla', 1, '2020-01-01')", Carla)
    End Sub

    ''' <summary>An Übertrag entry that is no number saves nothing, and the next Übertrag dialog still offers the stored carry-over.</summary>
    <Fact>
    Public Sub CarryOverDialogKeepsTheStoredValueAfterAnEntryThatIsNoNumber()
        ' The stored carry-over uses the 1900-01-01 day with AbwKommentarID 1, the same shape the
        ' save test's database check expects for an Übertrag.
        ChronosTestDb.Exec("INSERT INTO abwkonten (MitarbeiterID, GrundID, Tagesdatum, Wert, AbwKommentarID) VALUES (@p0, 6, '1900-01-01', 5, 1)", Carla)
        Dim offered As New List(Of String)
        ' Each pass opens Übertrag, records the value the input dialog offers, then types the
        ' entry and confirms with cmd2. If "fünf" had been saved, the second pass would not offer
        ' 5.
        CarlasAccount(Sub(konto)
                          For Each entry In {"fünf", "6"}
                              Answer(Of Form)(Sub() konto.tscmdUebertrag.PerformClick(),
                                              Sub(d)
                                                  ' The handler acts only on frmInputForm.
                                                  If d.GetType.Name <> "frmInputForm" Then Return
                                                  Dim txt = d.Controls.Find("txtInput", True).Single
                                                  offered.Add(txt.Text)
                                                  txt.Text = entry
                                                  d.Controls.Find("cmd2", True).OfType(Of Button).Single.PerformClick()
                                              End Sub)
                          Next
                      End Sub)
        ' Both passes offered the stored 5, so the non-numeric entry changed nothing.
        Assert.Equal({"5", "5"}, offered)
    End Sub

    <Fact>
    Public Sub CarryOverAndManualCorrectionAreSavedAndPrinted()
        ' A random temporary path receives the printer output, which is read back and deleted at
        ' the end.
        Dim ps = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        CarlasAccount(Sub(konto)
                          ' Übertrag: 5 days.
                          Answer(Of Form)(Sub() konto.tscmdUebertrag.PerformClick(),
                                          Sub(d)
                                              If d.GetType.Name <> "frmInputForm" Then Return
                                              d.Controls.Find("txtInput", True).Single.Text = "5"
                                              d.Controls.Find("cmd2", True).OfType(Of Button).Single.PerformClick()
                                          End Sub)
                          ' Neu: a manual correction of 2,5 days on 03.02.2025.
                          Answer(Of frm3InputBox)(Sub() konto.tscmdNew.PerformClick(),
                                                  Sub(d)
                                                      d.dtpDate1.Value = #2/3/2025#
                                                      ' The decimal comma matches how the window reads
                                                      ' numbers. The balance asserted below is 5 from the
                                                      ' carry-over plus 2,5, shown as 7,50.
                                                      d.txtText2.Text = "2,5"
                                                      d.txtText3.Text = "Nachtrag"
                                                      d.cmdSave.PerformClick()
                                                  End Sub)
                          Assert.Equal("7,50", konto.tslblSaldo.Text)
                          ' Drucken: the print dialog's OK opens the preview; its document printed to a file, as the preview's Print button does.
                          Dim doc As Printing.PrintDocument = Nothing
                          ' The show action clicks Drucken and then waits until the preview's
                          ' document has been captured and the print button is enabled again.
                          ' Answer therefore returns only after the preview has closed.
                          Answer(Of Form)(Sub()
                                              konto.tscmdPrint.PerformClick()
                                              WaitFor(Function() doc IsNot Nothing AndAlso konto.tscmdPrint.Enabled)
                                          End Sub,
                                          Sub(d)
                                              ' The print dialog is recognised by its caption and
                                              ' answered with OK, which opens the preview. The
                                              ' preview is handled on a later tick.
                                              If d.Text = "Print" Then Descendants(d).OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                              If TypeOf d IsNot PrintPreviewDialog Then Return
                                              doc = CType(d, PrintPreviewDialog).Document
                                              ' The close is posted with BeginInvoke so that it
                                              ' runs after this handler returns, not inside the
                                              ' preview's own event.
                                              d.BeginInvoke(Sub() d.Close())
                                          End Sub)
                          doc.PrinterSettings.PrintToFile = True
                          doc.PrinterSettings.PrintFileName = ps
                          ' StandardPrintController prints without a progress window, and
                          ' PrintToFile sends the output to ps instead of a printer.
                          doc.PrintController = New Printing.StandardPrintController
                          doc.Print()
                      End Sub)
        ' Rows come out in date order: the carry-over with AbwKommentarID 1 and the manual
        ' correction with AbwKommentarID 100 and its comment. Wert reads with four decimals, as
        ' 5.0000 and 2.5000 show.
        Assert.Equal("1900-01-01 1 5.0000 ,2025-02-03 100 2.5000 Nachtrag", ChronosTestDb.Exec("SELECT GROUP_CONCAT(Tagesdatum, ' ', AbwKommentarID, ' ', Wert, ' ', ManKommentar ORDER BY Tagesdatum) FROM abwkonten WHERE MitarbeiterID=@p0 AND GrundID=6 AND Geloschen=0", Carla))
        ' Each text on the page stands in the file as [(W)25(i)...]TJ, with the kerning between letters, over one or more lines.
        Dim texts = Regex.Matches(IO.File.ReadAllText(ps), "\[([^\]]*)\]TJ").Cast(Of Match).Select(Function(m) Regex.Replace(m.Groups(1).Value, "\)\s*-?[\d.]*\s*\(|^\(|\)$", "")).ToList
        IO.File.Delete(ps)
        ' ToShortDateString uses the current culture, the same one the window uses when it prints
        ' the date.
        Assert.Contains("Saldo mit Stichtag " & Today.ToShortDateString & ":", texts)
        Assert.Contains("Nachtrag", texts)
    End Sub

#Region "Helpers"

    ''' <summary>Logs in as the administrator, opens Abwesenheitskonten from Carla's row of the employee list and runs test on its account.</summary>
    Private Shared Sub CarlasAccount(test As Action(Of AbwKonto))
        ' The steps run in this order: log in, open the employee list, wait until its grid has
        ' more than two rows, select this employee, then click Konten. test receives the AbwK of
        ' the one account window.
        RunProgram(Sub(main)
                       Login(main, "admin", "Chronos2025")
                       Item(main, "miMember").PerformClick()
                       WaitFor(Function() main.MdiChildren.OfType(Of frmMitarbeiter).Any(Function(f) f.dgMembersList.RowCount > 2))
                       Dim list = main.MdiChildren.OfType(Of frmMitarbeiter).Single
                       ' The row is found through its bound Employee's Id rather than its
                       ' position, so the grid's sort order does not matter.
                       list.dgMembersList.CurrentCell = list.dgMembersList.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, Employee).Id = Carla).Cells(1)
                       list.tscmdKonten.PerformClick()
                       test(main.MdiChildren.OfType(Of frmAbwKonto).Single.AbwK)
                   End Sub)
    End Sub

#End Region

End Class
