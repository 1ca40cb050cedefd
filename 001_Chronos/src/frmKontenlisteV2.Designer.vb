<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKontenlisteV2
    Inherits ATFormEx

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKontenlisteV2))
        Me.tsHead = New System.Windows.Forms.ToolStrip()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiOptionen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miShowVacPlanned = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowVacTotal = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowVacAliq = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowSignatureCol = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowNeuerUrlaub = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsckShowArchive = New System.Windows.Forms.ToolStripButton()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.miExport = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miExportCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.pbBW = New System.Windows.Forms.ToolStripProgressBar()
        Me.tscmdBWStop = New System.Windows.Forms.ToolStripButton()
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tsdpDate = New DRATEREX.DateSelectorItem()
        Me.tsSplitInformation = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblInformation = New System.Windows.Forms.ToolStripLabel()
        Me.dgKontenliste = New System.Windows.Forms.DataGridView()
        Me.bwSums = New System.ComponentModel.BackgroundWorker()
        Me.ssStatus = New System.Windows.Forms.StatusStrip()
        Me.tslblInfo = New System.Windows.Forms.ToolStripLabel()
        Me.tsHead.SuspendLayout()
        Me.tsTools.SuspendLayout()
        CType(Me.dgKontenliste, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHead
        '
        Me.tsHead.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblFirmaID, Me.ToolStripSeparator2, Me.tsmiOptionen, Me.ToolStripSeparator1, Me.tsckShowArchive, Me.tscmdRefresh, Me.miExport, Me.tscmdPrint, Me.pbBW, Me.tscmdBWStop})
        Me.tsHead.Location = New System.Drawing.Point(3, 30)
        Me.tsHead.Name = "tsHead"
        Me.tsHead.Size = New System.Drawing.Size(958, 39)
        Me.tsHead.TabIndex = 86
        Me.tsHead.Text = "ToolStrip1"
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        Me.tslblFirmaID.Size = New System.Drawing.Size(65, 36)
        Me.tslblFirmaID.Text = "GA AG"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'tsmiOptionen
        '
        Me.tsmiOptionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miShowVacPlanned, Me.miShowVacTotal, Me.miShowVacAliq, Me.miShowSignatureCol, Me.miShowNeuerUrlaub})
        Me.tsmiOptionen.Image = My.Resources.ApoM_Icons.emblem_system
        Me.tsmiOptionen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmiOptionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiOptionen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiOptionen.Name = "tsmiOptionen"
        Me.tsmiOptionen.Size = New System.Drawing.Size(45, 36)
        Me.tsmiOptionen.Text = "&Optionen"
        Me.tsmiOptionen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miShowVacPlanned
        '
        Me.miShowVacPlanned.Checked = True
        Me.miShowVacPlanned.CheckOnClick = True
        Me.miShowVacPlanned.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miShowVacPlanned.Name = "miShowVacPlanned"
        Me.miShowVacPlanned.Size = New System.Drawing.Size(286, 22)
        Me.miShowVacPlanned.Text = "Spalte 'URL (geplant)' anzeigen"
        '
        'miShowVacTotal
        '
        Me.miShowVacTotal.CheckOnClick = True
        Me.miShowVacTotal.Name = "miShowVacTotal"
        Me.miShowVacTotal.Size = New System.Drawing.Size(286, 22)
        Me.miShowVacTotal.Text = "Spalte 'URL (Rest)' anzeigen"
        '
        'miShowVacAliq
        '
        Me.miShowVacAliq.CheckOnClick = True
        Me.miShowVacAliq.Name = "miShowVacAliq"
        Me.miShowVacAliq.Size = New System.Drawing.Size(286, 22)
        Me.miShowVacAliq.Text = "Spalte 'URL (aliq)' anzeigen"
        '
        'miShowSignatureCol
        '
        Me.miShowSignatureCol.CheckOnClick = True
        Me.miShowSignatureCol.Name = "miShowSignatureCol"
        Me.miShowSignatureCol.Size = New System.Drawing.Size(286, 22)
        Me.miShowSignatureCol.Text = "Spalte 'Unterschriften' anzeigen"
        '
        'miShowNeuerUrlaub
        '
        Me.miShowNeuerUrlaub.CheckOnClick = True
        Me.miShowNeuerUrlaub.Name = "miShowNeuerUrlaub"
        Me.miShowNeuerUrlaub.Size = New System.Drawing.Size(286, 22)
        Me.miShowNeuerUrlaub.Text = "Spalte 'Neuer Anspruch' anzeigen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tsckShowArchive
        '
        Me.tsckShowArchive.Checked = True
        Me.tsckShowArchive.CheckOnClick = True
        Me.tsckShowArchive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsckShowArchive.Image = My.Resources.Resources.CheckedTrue
        Me.tsckShowArchive.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsckShowArchive.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsckShowArchive.Name = "tsckShowArchive"
        Me.tsckShowArchive.Size = New System.Drawing.Size(134, 36)
        Me.tsckShowArchive.Text = "Archiv inkludieren"
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Size = New System.Drawing.Size(124, 36)
        Me.tscmdRefresh.Text = "&Aktualisieren"
        Me.tscmdRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miExport
        '
        Me.miExport.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.miExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miExportCSV})
        Me.miExport.Image = My.Resources.ApoM_Icons.format_indent_more
        Me.miExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.miExport.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.miExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miExport.Name = "miExport"
        Me.miExport.Size = New System.Drawing.Size(93, 36)
        Me.miExport.Text = "&Export"
        Me.miExport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miExportCSV
        '
        Me.miExportCSV.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miExportCSV.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.miExportCSV.Name = "miExportCSV"
        Me.miExportCSV.Size = New System.Drawing.Size(134, 38)
        Me.miExportCSV.Text = "zu CSV"
        '
        'tscmdPrint
        '
        Me.tscmdPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrint.Enabled = False
        Me.tscmdPrint.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Size = New System.Drawing.Size(94, 36)
        Me.tscmdPrint.Text = "&Drucken"
        Me.tscmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pbBW
        '
        Me.pbBW.Margin = New System.Windows.Forms.Padding(3, 7, 3, 7)
        Me.pbBW.Name = "pbBW"
        Me.pbBW.Size = New System.Drawing.Size(100, 25)
        Me.pbBW.Step = 1
        Me.pbBW.Visible = False
        '
        'tscmdBWStop
        '
        Me.tscmdBWStop.Image = My.Resources.ApoM_Icons.process_stop
        Me.tscmdBWStop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdBWStop.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdBWStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdBWStop.Name = "tscmdBWStop"
        Me.tscmdBWStop.Size = New System.Drawing.Size(153, 36)
        Me.tscmdBWStop.Text = "&Laden abbrechen"
        Me.tscmdBWStop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tscmdBWStop.Visible = False
        '
        'tsTools
        '
        Me.tsTools.AutoSize = False
        Me.tsTools.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsTools.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.tsdpDate, Me.tsSplitInformation, Me.tslblInformation})
        Me.tsTools.Location = New System.Drawing.Point(3, 69)
        Me.tsTools.Name = "tsTools"
        Me.tsTools.Size = New System.Drawing.Size(958, 25)
        Me.tsTools.TabIndex = 87
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Image = My.Resources.ApoM_Icons.office_calendar
        Me.ToolStripLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(79, 22)
        Me.ToolStripLabel1.Text = "Stichtag:"
        Me.ToolStripLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tsdpDate
        '
        Me.tsdpDate.DateFormat = "dd.MM.yyyy"
        Me.tsdpDate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsdpDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdpDate.Name = "tsdpDate"
        Me.tsdpDate.Size = New System.Drawing.Size(92, 22)
        Me.tsdpDate.Text = "13.08.2017"
        '
        'tsSplitInformation
        '
        Me.tsSplitInformation.Name = "tsSplitInformation"
        Me.tsSplitInformation.Size = New System.Drawing.Size(6, 25)
        '
        'tslblInformation
        '
        Me.tslblInformation.Name = "tslblInformation"
        Me.tslblInformation.Size = New System.Drawing.Size(552, 22)
        Me.tslblInformation.Text = "(In der Vergangenheit werden die Spalten 'URL Geplant' und 'URL Total' ausgeblend" &
    "et)"
        '
        'dgKontenliste
        '
        Me.dgKontenliste.AllowUserToAddRows = False
        Me.dgKontenliste.AllowUserToDeleteRows = False
        Me.dgKontenliste.AllowUserToResizeRows = False
        Me.dgKontenliste.BackgroundColor = System.Drawing.Color.White
        Me.dgKontenliste.ColumnHeadersHeight = 46
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgKontenliste.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgKontenliste.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgKontenliste.Location = New System.Drawing.Point(3, 94)
        Me.dgKontenliste.Name = "dgKontenliste"
        Me.dgKontenliste.ReadOnly = True
        Me.dgKontenliste.RowHeadersVisible = False
        Me.dgKontenliste.Size = New System.Drawing.Size(958, 279)
        Me.dgKontenliste.TabIndex = 88
        '
        'bwSums
        '
        Me.bwSums.WorkerReportsProgress = True
        Me.bwSums.WorkerSupportsCancellation = True
        '
        'ssStatus
        '
        Me.ssStatus.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblInfo})
        Me.ssStatus.Location = New System.Drawing.Point(3, 373)
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.Size = New System.Drawing.Size(958, 22)
        Me.ssStatus.SizingGrip = False
        Me.ssStatus.TabIndex = 89
        Me.ssStatus.Text = "StatusStrip1"
        '
        'tslblInfo
        '
        Me.tslblInfo.Name = "tslblInfo"
        Me.tslblInfo.Size = New System.Drawing.Size(522, 20)
        Me.tslblInfo.Text = "Info: Spalte 'URL (aliq)' wird nur angezeigt, wenn der Stichtag nicht vergangen is" &
    "t"
        '
        'frmKontenlisteV2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 398)
        Me.Controls.Add(Me.dgKontenliste)
        Me.Controls.Add(Me.ssStatus)
        Me.Controls.Add(Me.tsTools)
        Me.Controls.Add(Me.tsHead)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.ATClientBorder
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.MaximizeBox = True
        Me.Name = "frmKontenlisteV2"
        Me.Text = "Abwesenheitskonten Liste"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHead, 0)
        Me.Controls.SetChildIndex(Me.tsTools, 0)
        Me.Controls.SetChildIndex(Me.ssStatus, 0)
        Me.Controls.SetChildIndex(Me.dgKontenliste, 0)
        Me.tsHead.ResumeLayout(False)
        Me.tsHead.PerformLayout()
        Me.tsTools.ResumeLayout(False)
        Me.tsTools.PerformLayout()
        CType(Me.dgKontenliste, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssStatus.ResumeLayout(False)
        Me.ssStatus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHead As ToolStrip
    Friend WithEvents tslblFirmaID As ToolStripLabel
    Friend WithEvents tscmdPrint As ToolStripButton
    Friend WithEvents tsTools As ToolStrip
    Friend WithEvents dgKontenliste As DataGridView
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents tsdpDate As DRATEREX.DateSelectorItem
    Friend WithEvents tscmdRefresh As ToolStripButton
    Friend WithEvents bwSums As System.ComponentModel.BackgroundWorker
    Friend WithEvents tscmdBWStop As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents pbBW As ToolStripProgressBar
    Friend WithEvents tsmiOptionen As ToolStripDropDownButton
    Friend WithEvents miShowVacAliq As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents miShowVacPlanned As ToolStripMenuItem
    Friend WithEvents ssStatus As StatusStrip
    Friend WithEvents tslblInfo As ToolStripLabel
    Friend WithEvents miShowVacTotal As ToolStripMenuItem
    Friend WithEvents miShowSignatureCol As ToolStripMenuItem
    Friend WithEvents miShowNeuerUrlaub As ToolStripMenuItem
    Friend WithEvents miExport As ToolStripDropDownButton
    Friend WithEvents miExportCSV As ToolStripMenuItem
    Friend WithEvents tsckShowArchive As ToolStripButton
    Friend WithEvents tsSplitInformation As ToolStripSeparator
    Friend WithEvents tslblInformation As ToolStripLabel
End Class
