' A user control that shows one user's absence account for one GrundID as rows in dgKonto, with a
' balance label, and lets the user add, edit and delete carryover and manual-correction entries
' and print the grid. The host sets UserID, CompanyID and GrundID and then calls RefreshKonto.
' RefreshKonto loads the rows through GetAbwKonto, derives KontoSaldo and raises Refreshed. Every
' edit path writes through SetKontoValue or DelKontoValue and then calls RefreshKonto again.
' Printing runs through PrintDialogAsync events: BeginPrint resets the print flags, so the first
' PrintPage builds the GridPrinter and prints the balance line once.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Base
Imports Base.Extensions
Imports ShowMessage = Base.ShowMessage.ShowMessage
Imports Chronos.Absences
Imports Chronos.FillCB
Imports Chronos.Query.Abwesenheit.mdlQuery_Abwesenheit
Imports Chronos.Query.Mitarbeiter.mdlQuery_Mitarbeiter
Imports Chronos.Vacation.Vacation

Public Class AbwKonto
    ''' <summary>
    ''' Raised at the end of RefreshKonto, also after the KeineAbwesenheit early exit and after a
    ''' caught exception, but not when UserID is 0.
    ''' </summary>
    Public Event Refreshed()

#Region "private Variables"
    ''' <summary>
    ''' Value of the last loaded row whose KommentarID cell is 1; it pre-fills the carryover input
    ''' box.
    ''' </summary>
    Private dUebertrag As Double = 0
    Private prv_IsStichtag As Boolean
    ''' <summary>
    ''' Re-entry guard: while the GrundID setter pushes its value into the combo box, any nested set
    ''' of GrundID is ignored.
    ''' </summary>
    Private SetGrundInternal As Boolean = False
    Private prv_GrundID As Enums.GrundID = Enums.GrundID.KeineAbwesenheit
    ''' <summary>
    ''' UserID 0 means no user is loaded, and RefreshKonto then returns at once.
    ''' </summary>
    Private prv_UserID As Integer = 0, prv_UserName As String = String.Empty, prv_CompanyID As Integer = 0
    Private prv_KontoSaldo As Decimal = 0
    Private prv_ReadOnly As Boolean
#End Region

#Region "Print Vars"
    Private WithEvents PrinterAsync As PrintDialogAsync
    Private gpReport As GridPrinter
    Private ReadOnly PrintFont As New Font("Verdana", 8)
    Private pCellPadding As New SizeF(8, 4) ' 4 drauf wg. Luft nach oben
    ''' <summary>
    ''' Per-print-job state; PrinterAsync_BeginPrint resets all three before the first page.
    ''' </summary>
    Private PageNumber As Integer
    Private IsPrintCalced As Boolean = False
    Private SumPrintFinished As Boolean = False
#End Region

    Public Sub New()
        InitializeComponent()

        ' Filled only at runtime so the designer does not run the query; CompanyID is still its
        ' initial 0 at this point.
        If LicenseManager.UsageMode = LicenseUsageMode.Runtime Then
            mdlMySQL.ISTGrund(cbKontoname.ComboBox, CompanyID, True, False, False)
        End If

    End Sub

    Private Sub AbwKonto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgKonto.AutoGenerateColumns = False

        tsHead.BackColor = ColorTable.Background.Form_Light
        tsKonto.Renderer = New ToolstripW10Renderer
        dgKonto.AlternatingRowsDefaultCellStyle.BackColor = ColorTable.Background.DatagridRow_Alternating

        ' Stichtag defaults to today until the user picks another date.
        dsDate.Selector.SelectedDate = Now.Date

    End Sub

    ''' <summary>
    ''' Reloads the grid and recomputes KontoSaldo. For most reasons the balance is the sum of the
    ''' Wert column. For Zeitausgleich it comes from GetAbwKontoSaldo, and for Urlaub it is rounded
    ''' by company rules.
    ''' </summary>
    Public Sub RefreshKonto()
        Using New WaitCursor
            Try
                If UserID = 0 Then
                    Exit Sub
                End If

                ' Cleared first so that an early exit or failure never leaves the previous
                ' account's balance behind.
                prv_KontoSaldo = 0
                dUebertrag = 0
                tslblSaldo.Text = "berechne..."
                tslblSaldo.ForeColor = Color.Black
                ' With no absence reason selected, the grid is emptied and the balance labels are
                ' hidden.
                If GrundID = Enums.GrundID.KeineAbwesenheit Then
                    dgKonto.DataSource = Nothing
                    tslblSaldo.Visible = False
                    tslblSaldoDesc.Visible = False
                    RaiseEvent Refreshed()
                    Exit Sub
                End If

                tslblSaldo.Visible = True
                tslblSaldoDesc.Visible = True
                Using RDG As New RememberDGRow(dgKonto)
                    ' DoAutoCalc runs only for Urlaub and before GetAbwKonto. The date argument is
                    ' Stichtag only when IsStichtag is set; otherwise it is Nothing, which as a
                    ' Date is its default value.
                    If GrundID = Enums.GrundID.Urlaub Then DoAutoCalc(UserID, CompanyID)
                    dgKonto.DataSource = GetAbwKonto(UserID, GrundID, If(IsStichtag, Stichtag, Nothing))
                End Using

                ' Cell indices follow enDG: 2 is KommentarID and 5 is Wert. For example, rows with
                ' Wert 25, -3.5 and 2 give a balance of 23.5.
                For Each row As DataGridViewRow In dgKonto.Rows
                    If GrundID <> Enums.GrundID.Zeitausgleich Then prv_KontoSaldo += CDec(row.Cells(5).Value) 'Abweichender Saldo bei Zeitausgleich
                    If Not IsDBNull(row.Cells(2).Value) AndAlso DirectCast(row.Cells(2).Value, Integer) = 1 Then
                        dUebertrag = CDbl(row.Cells(5).Value)
                    End If
                Next
                ' For Zeitausgleich the summed rows are ignored, and the saldo is queried up to
                ' Stichtag or today.
                If GrundID = Enums.GrundID.Zeitausgleich Then prv_KontoSaldo = GetAbwKontoSaldo(UserID, GrundID, If(IsStichtag, Stichtag, Now.Date))
                If GrundID = Enums.GrundID.Urlaub Then prv_KontoSaldo = ToRoundedValue(prv_KontoSaldo, CompanyID)
                tslblSaldo.Text = prv_KontoSaldo.ToString("F2")
                If prv_KontoSaldo < 0 Then tslblSaldo.ForeColor = Color.Red Else tslblSaldo.ForeColor = Color.Black

            Catch ex As Exception
                ShowMessage.Exception(ex, "Eine oder mehrere Detailzeilen konnten nicht geladen werden. ", MessageImage.Error)
            End Try
            RaiseEvent Refreshed()
        End Using
    End Sub

    Private Sub dgKonto_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgKonto.CellDoubleClick
        RowEdit()
    End Sub

    ''' <summary>
    ''' Toolbar state follows the current row. Only rows with ID &gt; 0 can be edited or deleted.
    ''' Edit is enabled only for the two types that RowEdit handles, while yearly entitlement and
    ''' adjustment rows can be deleted but not edited.
    ''' </summary>
    Private Sub dgKonto_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgKonto.CellEnter
        If [ReadOnly] Then
            tscmdUebertrag.Enabled = False
            tscmdNew.Enabled = False
            tscmdEdit.Enabled = False
            tscmdDel.Enabled = False
        Else
            tscmdUebertrag.Enabled = True
            tscmdNew.Enabled = True
            If dgKonto.RowCount > 0 AndAlso CInt(dgKonto.CurrentRow.Cells(0).Value) > 0 Then
                ' A DBNull KommentarID is written back as -1 so that the CInt below works and the
                ' row falls into Case Else.
                If IsDBNull(dgKonto.CurrentRow.Cells(2).Value) Then dgKonto.CurrentRow.Cells(2).Value = -1
                Select Case CInt(dgKonto.CurrentRow.Cells(2).Value)
                    Case AbwKommentarId.Uebertrag, AbwKommentarId.manuelle_Korr
                        tscmdEdit.Enabled = True
                        tscmdDel.Enabled = True
                    Case AbwKommentarId.Jahresanspruch, AbwKommentarId.Jahresanspruch_Aliquot, AbwKommentarId.Uebertrag_Anpass
                        tscmdEdit.Enabled = False
                        tscmdDel.Enabled = True
                    Case Else
                        tscmdEdit.Enabled = False
                        tscmdDel.Enabled = False
                End Select
            Else
                tscmdEdit.Enabled = False
                tscmdDel.Enabled = False
            End If
        End If
    End Sub

    Private Sub dgKonto_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgKonto.CellFormatting
        Select Case e.ColumnIndex
            ' Negative values in the Wert column are shown in red.
            Case enDG.Wert
                If DirectCast(e.Value, Double) < 0 Then
                    e.CellStyle.ForeColor = Color.Red
                Else
                    e.CellStyle.ForeColor = SystemColors.ControlText
                End If
        End Select
    End Sub

    Private Sub tscmdUebertrag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscmdUebertrag.Click
        ShowDialogUebertrag()
    End Sub

    Private Sub tscmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscmdNew.Click
        ShowDialogNewManKorr()
    End Sub

    Private Sub tscmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscmdEdit.Click
        RowEdit()

    End Sub

    Private Sub tscmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscmdDel.Click
        RowDel()
    End Sub

    ''' <summary>
    ''' Asks for a new carryover, pre-filled with dUebertrag, and parses it with Double.TryParse in
    ''' the current culture. Text that is not a number is ignored without a message.
    ''' </summary>
    Private Sub ShowDialogUebertrag()
        Dim _result As InputBoxResult = ShowMessage.Inputbox("Bitte neuen Übertrag eingeben:", MessageImage.None,
                                                     dUebertrag.ToString, 10, "Übertrag ändern")
        If _result.DialogResult = DialogResult.OK Then
            Dim dNeuUebertrag As Double
            If Double.TryParse(_result.Result, dNeuUebertrag) Then
                dUebertrag = dNeuUebertrag
                ' Always written with id 0 and the fixed date 1900-01-01, whichever row was
                ' selected.
                SetKontoValue(0, UserID, GrundID, New Date(1900, 1, 1), dUebertrag, AbwKommentarId.Uebertrag, "", 0)
                ' In the new vacation mode the Urlaub calculation date is reset after any change
                ' to the account.
                If GrundID = Enums.GrundID.Urlaub AndAlso VacMode(CompanyID) = VacModes.[New] Then ResetCalcDate(UserID)

                RefreshKonto()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens an empty correction dialog dated today.
    ''' </summary>
    Public Function ShowDialogNewManKorr() As DialogResult
        Return ShowDialogNewManKorr(Now.Date)
    End Function

    Public Function ShowDialogNewManKorr(ByVal CurrDate As DateTime) As DialogResult
        Return ShowDialogManKorr(0, CurrDate, String.Empty, String.Empty)
    End Function

    ''' <summary>
    ''' Shared by new (id 0) and edit (existing id). Wert1 is the date, Wert2 the value text and
    ''' Wert3 the remark.
    ''' </summary>
    Private Function ShowDialogManKorr(ByVal id As Integer, ByVal Wert1 As DateTime, ByVal Wert2 As String, ByVal Wert3 As String) As DialogResult
        Dim frmInput As New frm3InputBox("Bitte geben Sie das Datum, den Wert der manuellen Korrektur und eine Bemerkung ein:",
                                         "Datum", "Wert", "Bemerkung", "Manuelle Korrektur ändern", Wert1, Wert2, Wert3)
        Dim result As DialogResult = frmInput.ShowDialog()
        If result = DialogResult.OK Then
            Dim dManuelleKorr As Double
            ' Accepts only a nonzero number strictly between -10000 and 10000; the value is then
            ' rounded to 4 decimals, so 3.14159 is stored as 3.1416.
            If Double.TryParse(frmInput._Wert2, dManuelleKorr) AndAlso dManuelleKorr <> 0 AndAlso dManuelleKorr < 10000 AndAlso dManuelleKorr > -10000 Then
                dManuelleKorr = Math.Round(dManuelleKorr, 4)
                SetKontoValue(id, UserID, GrundID, frmInput._Wert1.Date, dManuelleKorr, AbwKommentarId.manuelle_Korr, frmInput._Wert3, 0)
                If GrundID = Enums.GrundID.Urlaub AndAlso VacMode(CompanyID) = VacModes.[New] Then ResetCalcDate(UserID)
                RefreshKonto()
            Else
                ' A rejected value shows a message, but the method still returns OK because result
                ' comes from the dialog.
                ShowMessage.Information("Eingegebener Wert ist keine Zahl, bitte erneut versuchen.")
            End If
        End If
        Return result
    End Function


    ''' <summary>
    ''' Dispatches on the row's KommentarID. A correction row passes its ID, Datum (cell 1), Wert
    ''' (cell 5) and manKommentar (cell 4) to the dialog, while a carryover row opens the carryover
    ''' dialog.
    ''' </summary>
    Private Sub RowEdit()
        If dgKonto.RowCount > 0 AndAlso Not dgKonto.CurrentRow Is Nothing AndAlso CInt(dgKonto.CurrentRow.Cells(0).Value) > 0 Then
            Dim _row As DataGridViewRow = dgKonto.CurrentRow
            Select Case CInt(_row.Cells(2).Value)
                Case AbwKommentarId.manuelle_Korr
                    ShowDialogManKorr(DirectCast(_row.Cells(0).Value, Integer), CDate(_row.Cells(1).Value), _row.Cells(5).Value.ToString, _row.Cells(4).Value.ToString)
                Case AbwKommentarId.Uebertrag
                    ShowDialogUebertrag()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation showing the Kommentar and Wert of the row, with No as the default,
    ''' then deletes by ID and reloads.
    ''' </summary>
    Private Sub RowDel()
        If dgKonto.RowCount > 0 AndAlso Not dgKonto.CurrentRow Is Nothing AndAlso CInt(dgKonto.CurrentRow.Cells(0).Value) > 0 Then
            Dim _row As DataGridViewRow = dgKonto.CurrentRow
            If DialogResult.Yes = ShowMessage.Question(" Eintrag '" & _row.Cells(3).Value.ToString & "' mit dem Wert " & _row.Cells(5).Value.ToString & " wird gelöscht.", " Wirklich entfernen?", MessageButtons.YesNo, MessageDefaultButton.No) Then
                DelKontoValue(CInt(_row.Cells(0).Value))
                If GrundID = Enums.GrundID.Urlaub AndAlso VacMode(CompanyID) = VacModes.[New] Then ResetCalcDate(UserID)
                RefreshKonto()
            End If
        End If
    End Sub

    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' Disabled until PrintDialogClosed re-enables it, so only one print dialog is open at a
        ' time.
        tscmdPrint.Enabled = False
        If PrinterAsync Is Nothing Then PrinterAsync = New PrintDialogAsync(Me.ParentForm)
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

    Private Sub PrinterAsync_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        PageNumber = 0
        IsPrintCalced = False
        SumPrintFinished = False
    End Sub

    Private Sub PrinterAsync_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        ' The GridPrinter is built on the first page's Graphics and then reused for every later
        ' page of the same job.
        If Not IsPrintCalced Then ' nur wenn der ausdruck zum ersten mal gestartet wird muss alles berechnet werden
            IsPrintCalced = True
            gpReport = New GridPrinter(dgKonto, e.Graphics, PrintFont)
            gpReport.HeaderTextCenter = "Abwesenheitskonto" & Environment.NewLine & "Konto: " & GrundID.GetEnumDescription
            gpReport.HeaderTextRight = UserName & Environment.NewLine & "BetriebsNr: " & CompanyID
            'Die Berechnungen des Ausdrucks werden vorgenommen
        End If

        ' PageNumber is incremented before printing, so the first page is 1.
        PageNumber += 1

        Dim rect As RectangleF = e.MarginBounds
        Dim Offset As New PointF(rect.Left, rect.Top)
        gpReport.PrintHeaderAndFooter(rect, Offset, e, PageNumber)
        gpReport.AutoScaleToPage(rect, Offset, e,
                                            GridPrinter.AutoScale.ShrinkOrStrech,
                                            GridPrinter.AutoScale.None)

        'bis hier wurden alle Boundries geändert. alle messungen stimmen jetzt m echten druckbereich also wird rect immer neu gefüllt

        If Not SumPrintFinished Then ' nur beim ersten durchlauf muss die summenzeile gedruckt werden
            ' The label and the bold balance sit side by side, with Offset.X advanced by the label
            ' width. Offset then moves down by the text height plus 5 so the grid starts below the
            ' line.
            Using sumFont As New Font(gpReport.Font.Name, 10)
                e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                Dim sPrint As String = String.Format("Saldo mit Stichtag {0}:", If(IsStichtag, Stichtag, Now.Date).ToShortDateString)
                Dim rectText = New RectangleF(Offset, GridPrinter.Measure(e.Graphics, sPrint, sumFont))
                GridPrinter.DrawText(e.Graphics, sPrint, sumFont, Brushes.Black, rectText, Nothing)
                Offset.X = Offset.X + rectText.Width
                ' A negative balance is printed in red, matching the on-screen label.
                Dim saldoBrush As Color = If(KontoSaldo < 0, Color.Red, Color.Black)
                Using brush = New SolidBrush(saldoBrush)
                    Using printFontBold = New Font(sumFont, FontStyle.Bold)
                        GridPrinter.DrawText(e.Graphics, KontoSaldo.ToString("F2"), printFontBold, brush, New RectangleF(Offset, GridPrinter.Measure(e.Graphics, KontoSaldo.ToString("F2"), printFontBold)), Nothing)
                    End Using
                End Using
                Offset.X = rect.Left
                Offset.Y += rectText.Height + 5
                SumPrintFinished = True
                e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault
            End Using
        End If

        If Not gpReport.PrintFinished Then
            ' PrintGrid continues from the remaining rows and decides e.HasMorePages for the next
            ' page.
            gpReport.PrintGrid(Offset, rect, e)
            If e.HasMorePages Then
                Exit Sub
            End If
        End If
        'Hier wird bei jeden weiteren aufruf keine page geprinted sondern immer nur false zurueckgegeben
    End Sub

    Private Sub dgKonto_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgKonto.CellContentClick

    End Sub

    Private Sub tscmdStichtag_Click(sender As Object, e As EventArgs) Handles tscmdStichtag.Click
        ' Toggles between today and the chosen date, then reloads, because the setter itself does
        ' not reload.
        IsStichtag = Not IsStichtag
        RefreshKonto()
    End Sub

    Private Sub cbKontoname_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbKontoname.SelectedIndexChanged
        If cbKontoname.ComboBox.DataSource IsNot Nothing Then
            ' SelectedValue is read as Integer and converted to the enum; the reload below runs
            ' even when the reason did not change.
            Dim _newGrund As Enums.GrundID = CType(cbKontoname.ComboBox.SelectedValue, Integer)
            If GrundID <> _newGrund Then Me.GrundID = _newGrund
            RefreshKonto()
        End If
    End Sub

#Region "Properties"

    ''' <summary>
    ''' Column positions used as Cells indices throughout the control: ID 0, Datum 1, KommentarID 2,
    ''' Kommentar 3, manKommentar 4, Wert 5.
    ''' </summary>
    Public Enum enDG
        ID
        Datum
        KommentarID
        Kommentar
        manKommentar
        Wert
    End Enum

    ''' <summary>
    ''' The setter only updates the icon, label text and date selector visibility; callers must call
    ''' RefreshKonto themselves.
    ''' </summary>
    Public Property IsStichtag As Boolean
        Get
            Return prv_IsStichtag
        End Get
        Set(ByVal value As Boolean)
            prv_IsStichtag = value
            If value Then
                tscmdStichtag.Image = My.Resources.Resources.CheckedTrue
                tslblSaldoDesc.Text = "Kontosaldo (Stichtag):"
            Else
                tscmdStichtag.Image = My.Resources.Resources.CheckedFalse
                tslblSaldoDesc.Text = "Kontosaldo (heute):"
            End If
            dsDate.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Stored in the date selector, with the time of day stripped on set.
    ''' </summary>
    Public Property Stichtag As Date
        Get
            Return dsDate.Selector.SelectedDate
        End Get
        Set(ByVal Value As Date)
            dsDate.Selector.SelectedDate = Value.Date
        End Set
    End Property

    ''' <summary>
    ''' The setter shows tsKonto only for positive values and mirrors the value into the combo box
    ''' when it is bound; it does not reload.
    ''' </summary>
    Public Property GrundID As Enums.GrundID
        Get
            Return prv_GrundID
        End Get
        Set(ByVal value As Enums.GrundID)
            If Not SetGrundInternal Then
                If value > 0 Then tsKonto.Visible = True Else tsKonto.Visible = False
                prv_GrundID = value
                If cbKontoname.ComboBox.DataSource IsNot Nothing Then
                    SetGrundInternal = True
                    cbKontoname.ComboBox.SelectedValue = CInt(value)
                    SetGrundInternal = False
                End If
            End If
        End Set
    End Property

    Public Property UserID As Integer
        Get
            Return prv_UserID
        End Get
        Set(ByVal value As Integer)
            prv_UserID = value
        End Set
    End Property

    ''' <summary>
    ''' Lazily loaded once from GetMember as column 3, a space and column 2, then cached; the cache
    ''' is kept when UserID changes later.
    ''' </summary>
    Public Property UserName As String
        Get
            If UserID > 0 AndAlso String.IsNullOrEmpty(prv_UserName) Then
                Dim dtMember As DataTable = GetMember(prv_UserID)
                If dtMember.HasRows Then prv_UserName = dtMember.Rows(0)(3).ToString & " " & dtMember.Rows(0)(2).ToString
            End If
            Return prv_UserName
        End Get
        Set(ByVal value As String)
            prv_UserName = value
        End Set
    End Property

    Public Property CompanyID As Integer
        Get
            Return prv_CompanyID
        End Get
        Set(ByVal value As Integer)
            prv_CompanyID = value
        End Set
    End Property

    ''' <summary>
    ''' Result of the last RefreshKonto, 0 when it exited early.
    ''' </summary>
    Public ReadOnly Property KontoSaldo As Decimal
        Get
            Return prv_KontoSaldo
        End Get
    End Property

    ''' <summary>
    ''' Checked only in dgKonto_CellEnter, where it disables all four edit buttons.
    ''' </summary>
    Public Property [ReadOnly] As Boolean
        Get
            Return prv_ReadOnly
        End Get
        Set(ByVal value As Boolean)
            prv_ReadOnly = value
        End Set
    End Property

#End Region

    Private Sub dsDate_DateChanged(sender As Object, e As EventArgs) Handles dsDate.DateChanged
        ' Closes the dropdown and reloads; the new date affects the result only while IsStichtag
        ' is set.
        dsDate.HideDropDown()
        RefreshKonto()
    End Sub

    Private Sub dsDate_Click(sender As Object, e As EventArgs) Handles dsDate.Click

    End Sub

End Class
