' Runs the Durchrechnung check for one user and date and lists the resulting messages in a grid,
' with a status-bar count for each message type. Shown clears the ATFormReloading flag and calls
' ReloadForm, which computes and caches Messages. RefillGrid rebuilds the rows from that cached
' list, so the three filter buttons redraw without recomputing. Printing uses a PrintDialogAsync
' whose events hide the image column while the dialog is open and build a GridPrinter on the first
' page of each job.
Imports Base.ShowMessage
Imports System.Drawing.Printing

Public Class frmDRCheckResult

    Public Property MyDate As Date
    Public Property Messages As List(Of DRMessage)

    Public Sub New(ByVal userID As Integer, username As String, mydate As Date)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.UserID = userID
        Me.Username = username
        Me.MyDate = mydate

        UsernameLabel = tslblUsername

    End Sub

    Private Sub frmDRCheckResult_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tsHead.BackColor = Base.ColorTable.Background.Form_Light
        tsTools.Renderer = New Base.ToolstripW10Renderer
        dgMessages.HighlightColor = Base.ColorTable.Background.Form_Dark
    End Sub

    Private Sub frmDRCheckResult_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Refresh()
        ' ReloadForm exits at once while this flag is set, so it is cleared here to let the first
        ' load run.
        ATFormReloading = False

        ReloadForm()
    End Sub

    Private Sub ReloadForm()
        ' This guard, together with the disabled refresh and print buttons, stops a second reload
        ' from starting while one is still running.
        If ATFormReloading Then Exit Sub

        Using New Base.WaitCursor
            ATFormReloading = True
            tscmdPrint.Enabled = False
            tscmdRefresh.Enabled = False

            Try
                Dim dr As New Durchrechnung(UserID, MyDate)
                Messages = dr.CheckForWarnings
                RefillGrid()
            Catch ex As Exception
                ShowMessage.Exception(ex, "Fehler beim Berechnen und Anzeigen des Durchrechnungszeitraumes.")
            End Try

            tscmdRefresh.Enabled = True
            tscmdPrint.Enabled = True
            ATFormReloading = False
        End Using
    End Sub

    Private Sub RefillGrid()
        dgMessages.Rows.Clear()

        ' Each message is counted before the filter check, so the counts include hidden rows:
        ' three warnings with tscmdWarn unchecked show "3 Warnungen" but no warning rows.
        Dim infos As Integer = 0
        Dim warns As Integer = 0
        Dim excs As Integer = 0

        ' A null Messages is handled as an empty list, giving zero rows and zero counts.
        For Each msg As DRMessage In If(Messages, New List(Of DRMessage))
            Dim img As Image = Nothing
            Select Case msg.Type
                Case DRMessageType.Information
                    img = My.Resources.ApoM_Icons.dialog_information
                    infos += 1
                    If tscmdInfo.Checked = False Then Continue For
                Case DRMessageType.Warning
                    img = My.Resources.ApoM_Icons.dialog_warning
                    warns += 1
                    If tscmdWarn.Checked = False Then Continue For
                Case DRMessageType.Exception
                    img = My.Resources.ApoM_Icons.dialog_error
                    excs += 1
                    If tscmdExc.Checked = False Then Continue For
            End Select

            ' A Day equal to Nothing, the default of its type, is written as DBNull so the date
            ' cell stays empty.
            If msg.Day = Nothing Then
                dgMessages.Rows.Add(New Object() {System.DBNull.Value, img, msg.Message})
            Else
                dgMessages.Rows.Add(New Object() {msg.Day, img, msg.Message})
            End If
        Next

        ' Plural endings: 1 gives "1 Hinweis", while 0 or 2 give "Hinweise". "Fehler" is the same
        ' in both forms.
        sslblInfo.Text = infos.ToString & " Hinweis" & If(infos = 1, "", "e")
        sslblWarn.Text = warns.ToString & " Warnung" & If(warns = 1, "", "en")
        sslblExc.Text = excs.ToString & " Fehler"
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    ''' <summary>
    ''' Only re-filters the cached Messages; nothing is recalculated.
    ''' </summary>
    Private Sub tscmdInfo_Click(sender As Object, e As EventArgs) Handles tscmdInfo.Click
        RefillGrid()
    End Sub

    Private Sub tscmdWarn_Click(sender As Object, e As EventArgs) Handles tscmdWarn.Click
        RefillGrid()
    End Sub

    Private Sub tscmdExc_Click(sender As Object, e As EventArgs) Handles tscmdExc.Click
        RefillGrid()
    End Sub


#Region "Drucken"
    'Drucken
    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' The button and the image column are restored in PrintDialogClosed, so the icons are left
        ' out of the printout.
        tscmdPrint.Enabled = False
        dgMessages.Columns(cImage.Name).Visible = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    Private WithEvents PrinterAsync As New PrintDialogAsync(Me)

    'Drucken: Druckdialog geschlossen
    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
        dgMessages.Columns(cImage.Name).Visible = True
    End Sub

    Dim gpReport As GridPrinter
    Dim PrintFont As New Font("Verdana", 8)
    Dim pCellPadding As SizeF = New SizeF(8, 4)

    Dim PageNumber As Integer
    Dim IsPrintCalced As Boolean = False

    Private Sub PrinterAsync_BeginPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        ' Resetting here for each print job makes the first page build a new GridPrinter and
        ' restart page numbering at 1.
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    Private Sub PrinterAsync_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrinterAsync.PrintPage
        If Not IsPrintCalced Then
            IsPrintCalced = True
            ' Built on the first page rather than earlier because it needs the page's Graphics.
            gpReport = New GridPrinter(dgMessages, e.Graphics, PrintFont)

            gpReport.HeaderTextCenter = Me.Text
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId
        End If

        PageNumber += 1
        Dim pBounds As RectangleF = e.MarginBounds
        Dim pl As PointF = New PointF(pBounds.Left, pBounds.Top)

        ' The header and footer are drawn on every page before the grid part for that page.
        gpReport.PrintHeaderAndFooter(pBounds, pl, e, PageNumber)
        gpReport.AutoScaleToPage(pBounds, pl, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)
        If Not gpReport.PrintFinished Then
            gpReport.PrintGrid(pl, pBounds, e)
            If e.HasMorePages Then Exit Sub
        End If
    End Sub
#End Region

    Private Sub tscmdDoku_Click(sender As Object, e As EventArgs) Handles tscmdDoku.Click
        Process.Start(URL_VerlaengerteDienste_Desc)
    End Sub
End Class
