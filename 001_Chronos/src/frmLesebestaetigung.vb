' Shows which recipients of one message have seen, read and confirmed it, and prints that list.
' Setting _dtEmpfaenger cleans the placeholder dates and binds the table to dgMitarbeiter. Setting
' _Betreff fills the toolbar label, and the print header reuses it. Printing runs through
' PrinterAsync: BeginPrint resets the page state, and each PrintPage draws the header, footer and
' next part of the grid through one GridPrinter.
Imports Base.Print
Imports System.Drawing.Printing
Public Class frmLesebestaetigung
    ''' <summary>
    ''' Number of subject characters shown in the toolbar label before it is cut off with "...".
    ''' </summary>
    Private intMaxHeaderLength As Integer = 20

#Region "Properties"
    ''' <summary>
    ''' Used as a column index both in the recipient DataRows and in dgMitarbeiter.Columns, so the
    ''' order must match both the table and the grid columns.
    ''' </summary>
    Public Enum enDG ' Spalteninhalte des Gridviews
        ID
        MitarbeiterID
        Nachname
        Vorname
        Firmenname
        Gesehen
        GesehenAM
        Gelesen
        GelesenAM
        Bestaetigt
        BestaetigtAM
    End Enum
    Private prv_MailID As Integer = 0
    Public Property _MailID As Integer
        Get
            Return prv_MailID
        End Get
        Set(value As Integer)
            prv_MailID = value
        End Set
    End Property

    Private prv_dtEmpfaenger As New DataTable
    Public Property _dtEmpfaenger As DataTable
        Get
            Return prv_dtEmpfaenger
        End Get
        Set(value As DataTable)
            prv_dtEmpfaenger = value
            ' Turned off before DataSource is set, so the grid keeps its own columns instead of
            ' making new ones from the table.
            If dgMitarbeiter.AutoGenerateColumns Then dgMitarbeiter.AutoGenerateColumns = False
            ' Bereinigen von Fehldaten 1.1.1900 -> DBNull
            For Each dRow As DataRow In prv_dtEmpfaenger.Rows
                ' The IsDBNull check must come first, because CDate on DBNull would throw.
                If Not IsDBNull(dRow(enDG.BestaetigtAM)) AndAlso CDate(dRow(enDG.BestaetigtAM)) = #1/1/1900# Then dRow(enDG.BestaetigtAM) = DBNull.Value
                If Not IsDBNull(dRow(enDG.GelesenAM)) AndAlso CDate(dRow(enDG.GelesenAM)) = #1/1/1900# Then dRow(enDG.GelesenAM) = DBNull.Value
                If Not IsDBNull(dRow(enDG.GesehenAM)) AndAlso CDate(dRow(enDG.GesehenAM)) = #1/1/1900# Then dRow(enDG.GesehenAM) = DBNull.Value
            Next
            ' Datenquelle setzen
            dgMitarbeiter.DataSource = prv_dtEmpfaenger
        End Set
    End Property
    Private prv_Betreff As String = ""
    Public Property _Betreff As String
        Get
            Return prv_Betreff
        End Get
        Set(value As String)
            prv_Betreff = value
            ' The check is strictly greater, so a subject of exactly 20 characters shows in full.
            ' A 25-character subject shows its first 20 characters plus "...".
            If prv_Betreff.Length > intMaxHeaderLength Then ' Anzeige kürzen
                tslblMailBetreff.Text = "Betreff: " & Mid(prv_Betreff, 1, intMaxHeaderLength) & "..."
            Else ' Betreff anzeigen
                tslblMailBetreff.Text = "Betreff: " & prv_Betreff
            End If
        End Set
    End Property
#End Region

    Private Sub frmLesebestaetigung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tsHead.Renderer = New Base.ToolstripW10Renderer
    End Sub

    Private Sub tsckShowDates_Click(sender As Object, e As EventArgs) Handles tsckShowDates.Click
        If tsckShowDates.Checked Then ' Checkbild aktualisieren
            tsckShowDates.Image = My.Resources.CheckedTrue
        Else
            tsckShowDates.Image = My.Resources.CheckedFalse
        End If
        ' Either the three flag columns or the three date columns are visible, never both.
        dgMitarbeiter.Columns(enDG.Bestaetigt).Visible = Not tsckShowDates.Checked
        dgMitarbeiter.Columns(enDG.Gelesen).Visible = Not tsckShowDates.Checked
        dgMitarbeiter.Columns(enDG.Gesehen).Visible = Not tsckShowDates.Checked
        dgMitarbeiter.Columns(enDG.BestaetigtAM).Visible = tsckShowDates.Checked
        dgMitarbeiter.Columns(enDG.GelesenAM).Visible = tsckShowDates.Checked
        dgMitarbeiter.Columns(enDG.GesehenAM).Visible = tsckShowDates.Checked
    End Sub


#Region "Print"
    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)
    Private gpReport As GridPrinter ' Objekt zum Drucken des Gridviews

    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' Stays disabled until PrintDialogClosed, so a second dialog cannot be opened while one is
        ' showing.
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

    Private PrintFont As New Font("Verdana", 8)
    Private pCellPadding As New SizeF(8, 4)
    Private PageNumber As Integer
    ''' <summary>
    ''' Cleared in BeginPrint, so each print job builds a new GridPrinter on its first page.
    ''' </summary>
    Private IsPrintCalced As Boolean = False
    Private Sub PrinterAsync_BeginPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        Me.IsPrintCalced = False
        Me.PageNumber = 0
    End Sub

    Private Sub PrinterAsync_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        If Me.IsPrintCalced = False Then
            Me.IsPrintCalced = True
            ' Built here and not in BeginPrint, because it needs the Graphics of the page event.
            Me.gpReport = New GridPrinter(Me.dgMitarbeiter, e.Graphics, Me.PrintFont)
            gpReport.HeaderTextCenter = "Lesebestätigungen" & Environment.NewLine & "Nachricht: '" & Me._Betreff & "'"
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId
        End If

        Dim r As RectangleF
        Dim p As PointF
        ' Starts at 1 on the first page, since BeginPrint sets it to 0.
        Me.PageNumber += 1
        r = e.MarginBounds
        p = New PointF(r.Left, r.Top)
        Me.gpReport.PrintHeaderAndFooter(r, p, e, Me.PageNumber)
        Me.gpReport.AutoScaleToPage(r, p, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)
        ' When the grid is done, nothing more is drawn and HasMorePages is not set here, so the
        ' job ends. If PrintGrid sets HasMorePages, another PrintPage call follows.
        If Not Me.gpReport.PrintFinished Then
            Me.gpReport.PrintGrid(p, r, e)
            If e.HasMorePages Then Return
        End If
    End Sub
#End Region
End Class
