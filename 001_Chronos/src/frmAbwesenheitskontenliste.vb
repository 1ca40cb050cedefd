' Builds a yearly overview of absence account balances per employee for the current company.
' ReloadForm takes the query rows, which hold one row per employee and account, and sums them into
' a nested dictionary keyed by employee and account key. Each distinct account key then becomes a
' grid column that is added at run time. A reload is started by first showing the form, by year
' navigation, by the date picker, by the archive toggle and by the refresh button. IsBusy locks
' these controls while a reload runs. Printing goes through an asynchronous print dialog and a
' GridPrinter that is set up on the first page of each job.
Imports Base.ErrorHandling
Imports Base.WaitCursor
Imports Base.DataGridView
Imports System.Drawing.Printing
Imports DRATEREX
Imports Chronos.Query.Auswertungen

Public Class frmAbwesenheitskontenliste
#Region "Interne Enumerationen"
   ''' <summary>
   ''' Positions of the fixed leading grid columns; Nachname is the sort column after each reload.
   ''' </summary>
   Private Enum enDG
      MAID
      Nachname
      Vorname
      Eintritt
      Austritt
      AUTO_TABLE_START
   End Enum
#End Region
#Region "Interne Objekte"
   ''' <summary>
   ''' The setter also mirrors the value into ATFormReloading, which dsMonth_DateChanged checks to
   ''' skip nested reloads. The print button needs both IsBusy and the print dialog flag to be false
   ''' before it is enabled.
   ''' </summary>
   Public Property IsBusy As Boolean
      Get
         Return prv_IsBusy
      End Get
      Set(ByVal value As Boolean)
         '
         prv_IsBusy = value
         '
         ATFormReloading = value
         '
         tscmdRefresh.Enabled = Not value
         tscmdPrint.Enabled = Not value AndAlso Not prv_PrintDialogOpen
         tsdpMonth.Enabled = Not value
         cmdKWBack.Enabled = Not value
         cmdKWForward.Enabled = Not value
         tsckShowArchive.Enabled = Not value
      End Set
   End Property
   Private prv_IsBusy As Boolean
   ''' <summary>
   ''' Set from the print click until PrintDialogClosed, so finishing a reload does not re-enable
   ''' printing while the dialog is still open.
   ''' </summary>
   Private prv_PrintDialogOpen As Boolean
#End Region
#Region "Load Früh"
   Private Sub frmAbwesenheitskontenliste_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      Me.BackColor = Base.ColorTable.Background.Form_Light
      tsHead.BackColor = Base.ColorTable.Background.Form_Light

      '
      ' Weiße Labels markieren
      CompanyIDLabel = tslblFirmaID
      '
      ' Aktuelle Jahr
      tsdpMonth.Selector.SelectedDate = New Date(Now.Year, 1, 1)
   End Sub
   ''' <summary>
   ''' Reloading in Shown rather than Load lets the form paint before the blocking query runs.
   ''' </summary>
   Private Sub frmAbwesenheitskontenliste_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
      Me.Refresh()
      ReloadForm()
   End Sub
#End Region
#Region "Datenzeugs"
   Private Sub ReloadForm()
      Using New Base.WaitCursor

         '
         ' Sperren
         IsBusy = True
         ' The Finally block resets IsBusy even when the query or grid fill throws, so the
         ' controls are not left disabled.
         Try
         '
         ' Scrollposition merken
         Using New RememberDGRow(dgDaten)
            '
            Dim dg As DataGridView = dgDaten
            ' The result columns are read by position: 0 is the employee id, 1 and 2 are the
            ' names, 3 and 4 are the entry and exit dates, 6 is the account key, 7 is Abgang and 8
            ' is Vortrag.
            Dim dt As DataTable = Chronos.Query.Auswertungen.mdlQuery_Auswertungen.GetAbwesenheitskontenliste(CompanyId,
                                                                                                              tsdpMonth.Selector.SelectedDate.Year,
                                                                                                              tsckShowArchive.Checked)
            dgDaten.Rows.Clear()
            '
            ' Konten durchackern usw.
            Dim dicKonten As New Dictionary(Of Integer, Dictionary(Of String, Double))
            '
            For Each r As DataRow In dt.Rows
               '
               Dim MaID As Integer = r(0)
               Dim key As String = r(6).ToString
               Dim Vortrag As Double = If(IsDBNull(r(8)), 0, r(8))
               Dim Abgang As Double = If(IsDBNull(r(7)), 0, r(7))
               ' Null amounts count as 0. For example, Vortrag 10 and Abgang 3 give −7, which is
               ' later shown in red.
               Dim diff As Double = -Vortrag + Abgang
               '
               Dim mitarbeitervalues As Dictionary(Of String, Double) = Nothing
               ' Only the first row of an employee creates its dictionary and its grid row, so the
               ' names and dates shown come from that first row.
               If Not dicKonten.TryGetValue(MaID, mitarbeitervalues) Then
                  mitarbeitervalues = New Dictionary(Of String, Double)
                  dicKonten.Add(MaID, mitarbeitervalues)
                  '
                  Dim dtEin As Date? = If(IsDBNull(r(3)), CType(Nothing, Date?), CDate(r(3)))
                  ' 1900-01-01 is treated as no date. A Nothing date makes the comparison yield
                  ' Nothing, which If treats as false, so null stays null.
                  If dtEin = #1/1/1900# Then
                     dtEin = Nothing
                  End If
                  '
                  Dim dtAus As Date? = If(IsDBNull(r(4)), CType(Nothing, Date?), CDate(r(4)))
                  If dtAus = #1/1/1900# Then
                     dtAus = Nothing
                  End If
                  '
                  dgDaten.Rows.Add(New Object() {MaID, r(1).ToString, r(2).ToString, dtEin, dtAus})
               End If
               '
               Dim oldvalue As Double
               ' Several rows with the same employee and key add up. For example, −7 and then +2
               ' leave −5.
               If mitarbeitervalues.TryGetValue(key, oldvalue) Then
                  mitarbeitervalues(key) = oldvalue + diff
               Else
                  mitarbeitervalues.Add(key, diff)
               End If
               '
            Next
            '
            ' Tapete
            For Each row As DataGridViewRow In dgDaten.Rows
               Dim MAId As Integer = row.Cells(0).Value
               Dim mitarbeitervalues As Dictionary(Of String, Double) = Nothing
               If dicKonten.TryGetValue(MAId, mitarbeitervalues) Then
                  For Each _dim In mitarbeitervalues
                     If Not dgDaten.Columns.Contains(_dim.Key) Then
                        dgDaten.Columns.Add(_dim.Key, _dim.Key)
                        dgDaten.Columns(_dim.Key).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                     End If
                     ' F2 shows the summed doubles with two decimals.
                     row.Cells(_dim.Key).Style.Format = "F2"
                     row.Cells(_dim.Key).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                     row.Cells(_dim.Key).Value = _dim.Value
                     If _dim.Value < 0 Then row.Cells(_dim.Key).Style.ForeColor = Color.Red
                  Next
               End If
            Next
            '
            dgDaten.Sort(dgDaten.Columns(enDG.Nachname), ComponentModel.ListSortDirection.Ascending)
            dg.AutoResizeColumns()
            dg = Nothing
            '
         End Using
         '
         Finally
            IsBusy = False
         End Try
      End Using
   End Sub
   Private Sub tsdpDate_DateChanged(sender As Object, e As EventArgs)
      tsdpMonth.HideDropDown()
      ReloadForm()
   End Sub

#End Region
#Region "GUI Stuff"
   Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
      ' The button stays disabled, and the flag makes IsBusy keep it so, until PrinterAsync raises
      ' PrintDialogClosed.
      tscmdPrint.Enabled = False
      prv_PrintDialogOpen = True
      ' Den Drucken - Dialog anzeigen
      PrinterAsync.ShowPrintDialogAsync()
   End Sub
   Private WithEvents PrinterAsync As New PrintDialogAsync(Me)
   Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
      prv_PrintDialogOpen = False
      tscmdPrint.Enabled = Not IsBusy
   End Sub
   Private gpReport As GridPrinter
   Private PrintFont As New Font("Verdana", 8)
   Private pCellPadding As New Drawing.SizeF(8, 4)
   Private PageNumber As Integer
   Private IsPrintCalced As Boolean = False
   '
   Private Sub PrinterAsync_BeginPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
      ' Resetting here makes the first page of every print job build a new GridPrinter with that
      ' job's Graphics and the currently selected year.
      IsPrintCalced = False
      PageNumber = 0
   End Sub
   ''' <summary>
   ''' Druckt eine Seite
   ''' </summary>
   ''' <param name="sender">Den Absender</param>
   ''' <param name="e">Print - EventArgs mit Graphics - Objekt zum Druckbereich u.a.</param>
   Private Sub PrinterAsync_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrinterAsync.PrintPage
      '
      ' In der ersten Seite alles Drucken und so riechen
      If IsPrintCalced = False Then
         '
         IsPrintCalced = True
         '
         ' Das GridPrinter - Objekt mit dem Papier und der Schriftart versorgen
         gpReport = New GridPrinter(dgDaten, e.Graphics, PrintFont)
         '
         ' Den Blattkopf anpassen. Dieser wird zwischen der ersten Zeile auf der Seite und dem eigentlichen Seiteninhalt gedruckt.
         gpReport.HeaderTextCenter = "Abwesenheitskonten" & Environment.NewLine &
                                     "Jahresübesicht " & tsdpMonth.Selector.SelectedDate.ToString("yyyy")
         '
         gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId
         '
      End If
      '
      ' Eine neue Seite für den Druck beginnen
      PageNumber += 1
      ' Each page first prints the header and footer within the margin bounds, then scales the
      ' grid to the page width while leaving the height unscaled.
      Dim r As RectangleF = CType(e.MarginBounds, RectangleF)
      Dim p As New PointF(r.Left, r.Top)
      gpReport.PrintHeaderAndFooter(r, p, e, PageNumber)
      gpReport.AutoScaleToPage(r, p, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)
      '
      ' Bis alle Seiten gedruckt sind
      If Not gpReport.PrintFinished Then
         '
         ' Die Seite drucken
         gpReport.PrintGrid(p, r, e)
         '
         ' Angeben, ob es eine weitere Seite gibt
         If (e.HasMorePages) Then Exit Sub
         '
      End If
   End Sub
   Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
      ReloadForm()
   End Sub
   Private Sub cmdKWBack_Click(sender As Object, e As EventArgs) Handles cmdKWBack.Click
      '
      ' Abrechnungsjahr ändern
      tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddYears(-1)
      ReloadForm()
   End Sub
   Private Sub cmdKWForward_Click(sender As Object, e As EventArgs) Handles cmdKWForward.Click
      '
      ' Abrechnungsjahr ändern
      tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddYears(1)
      ReloadForm()
   End Sub

   Private Sub dsMonth_DateChanged(sender As Object, e As EventArgs) Handles tsdpMonth.DateChanged
      ' Date changes made while a reload runs, while IsBusy holds ATFormReloading true, are
      ' ignored so no second reload starts.
      If ATFormReloading Then Exit Sub
      tsdpMonth.HideDropDown()
      ReloadForm()
   End Sub

   Private Sub tsckShowArchive_Click(sender As Object, e As EventArgs) Handles tsckShowArchive.Click
      ' The toggle is disabled during the reload so repeated clicks are ignored, and its image is
      ' switched to match the new checked state.
      Using Wait As New Base.WaitCursor
         tsckShowArchive.Enabled = False
         If tsckShowArchive.Checked Then
            tsckShowArchive.Image = My.Resources.CheckedTrue
         Else
            tsckShowArchive.Image = My.Resources.CheckedFalse
         End If
         ReloadForm()
         tsckShowArchive.Enabled = True
      End Using
   End Sub
#End Region
End Class
