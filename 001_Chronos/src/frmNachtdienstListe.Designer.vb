<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNachtdienstListe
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNachtdienstListe))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tsHead = New System.Windows.Forms.ToolStrip()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiOptionen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mickShowBD = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickRemMonthPerUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickShowNotes = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tsdpsDate = New DRATEREX.DatePeriodSelectorItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdYearSinceNow = New System.Windows.Forms.ToolStripButton()
        Me.tscmdMonth = New System.Windows.Forms.ToolStripButton()
        Me.tscmdYear = New System.Windows.Forms.ToolStripButton()
        Me.dgData = New System.Windows.Forms.DataGridView()
        Me.tsCompanies = New System.Windows.Forms.ToolStrip()
        Me.tsHead.SuspendLayout()
        Me.tsTools.SuspendLayout()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHead
        '
        Me.tsHead.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblFirmaID, Me.tscmdRefresh, Me.tscmdPrint, Me.ToolStripSeparator2, Me.tsmiOptionen})
        Me.tsHead.Location = New System.Drawing.Point(3, 30)
        Me.tsHead.Name = "tsHead"
        Me.tsHead.Size = New System.Drawing.Size(768, 39)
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'tsmiOptionen
        '
        Me.tsmiOptionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mickShowBD, Me.mickShowNotes})
        Me.tsmiOptionen.Image = My.Resources.ApoM_Icons.emblem_system
        Me.tsmiOptionen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmiOptionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiOptionen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiOptionen.Name = "tsmiOptionen"
        Me.tsmiOptionen.Size = New System.Drawing.Size(45, 36)
        Me.tsmiOptionen.Text = "&Optionen"
        Me.tsmiOptionen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'mickShowBD
        '
        Me.mickShowBD.Checked = True
        Me.mickShowBD.CheckOnClick = True
        Me.mickShowBD.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mickShowBD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mickRemMonthPerUser})
        Me.mickShowBD.Name = "mickShowBD"
        Me.mickShowBD.Size = New System.Drawing.Size(211, 22)
        Me.mickShowBD.Text = "Bereitschaft anzeigen"
        '
        'mickRemMonthPerUser
        '
        Me.mickRemMonthPerUser.CheckOnClick = True
        Me.mickRemMonthPerUser.Name = "mickRemMonthPerUser"
        Me.mickRemMonthPerUser.Size = New System.Drawing.Size(287, 22)
        Me.mickRemMonthPerUser.Text = "Jeden Mitarbeiter seperat merken"
        '
        'mickShowNotes
        '
        Me.mickShowNotes.Checked = True
        Me.mickShowNotes.CheckOnClick = True
        Me.mickShowNotes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mickShowNotes.Name = "mickShowNotes"
        Me.mickShowNotes.Size = New System.Drawing.Size(211, 22)
        Me.mickShowNotes.Text = "Notizen anzeigen"
        '
        'tsTools
        '
        Me.tsTools.AutoSize = False
        Me.tsTools.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsTools.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.tsdpsDate, Me.ToolStripSeparator1, Me.tscmdYearSinceNow, Me.tscmdMonth, Me.tscmdYear})
        Me.tsTools.Location = New System.Drawing.Point(3, 69)
        Me.tsTools.Name = "tsTools"
        Me.tsTools.Size = New System.Drawing.Size(768, 25)
        Me.tsTools.TabIndex = 87
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Image = My.Resources.ApoM_Icons.office_calendar
        Me.ToolStripLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(98, 22)
        Me.ToolStripLabel1.Text = "Zeitbereich:"
        Me.ToolStripLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tsdpsDate
        '
        Me.tsdpsDate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsdpsDate.EndDateFormat = "dd.MM.yyyy"
        Me.tsdpsDate.Image = CType(resources.GetObject("tsdpsDate.Image"), System.Drawing.Image)
        Me.tsdpsDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdpsDate.MaxDatePeriod = 365
        Me.tsdpsDate.Name = "tsdpsDate"
        Me.tsdpsDate.Size = New System.Drawing.Size(177, 22)
        Me.tsdpsDate.Spacer = " - "
        Me.tsdpsDate.StartDateFormat = "dd.MM.yyyy"
        Me.tsdpsDate.Text = "06.10.2015 - 06.10.2015"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tscmdYearSinceNow
        '
        Me.tscmdYearSinceNow.Image = CType(resources.GetObject("tscmdYearSinceNow.Image"), System.Drawing.Image)
        Me.tscmdYearSinceNow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdYearSinceNow.Name = "tscmdYearSinceNow"
        Me.tscmdYearSinceNow.Size = New System.Drawing.Size(114, 22)
        Me.tscmdYearSinceNow.Text = "Jahr ab heute"
        '
        'tscmdMonth
        '
        Me.tscmdMonth.Image = CType(resources.GetObject("tscmdMonth.Image"), System.Drawing.Image)
        Me.tscmdMonth.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdMonth.Name = "tscmdMonth"
        Me.tscmdMonth.Size = New System.Drawing.Size(123, 22)
        Me.tscmdMonth.Text = "Kalendermonat"
        '
        'tscmdYear
        '
        Me.tscmdYear.Image = CType(resources.GetObject("tscmdYear.Image"), System.Drawing.Image)
        Me.tscmdYear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdYear.Name = "tscmdYear"
        Me.tscmdYear.Size = New System.Drawing.Size(108, 22)
        Me.tscmdYear.Text = "Kalenderjahr"
        '
        'dgData
        '
        Me.dgData.AllowUserToAddRows = False
        Me.dgData.AllowUserToDeleteRows = False
        Me.dgData.AllowUserToResizeColumns = False
        Me.dgData.AllowUserToResizeRows = False
        Me.dgData.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgData.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgData.Location = New System.Drawing.Point(3, 119)
        Me.dgData.Name = "dgData"
        Me.dgData.ReadOnly = True
        Me.dgData.RowHeadersVisible = False
        Me.dgData.Size = New System.Drawing.Size(768, 332)
        Me.dgData.TabIndex = 88
        '
        'tsCompanies
        '
        Me.tsCompanies.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.tsCompanies.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsCompanies.Location = New System.Drawing.Point(3, 94)
        Me.tsCompanies.Name = "tsCompanies"
        Me.tsCompanies.Size = New System.Drawing.Size(768, 25)
        Me.tsCompanies.TabIndex = 89
        Me.tsCompanies.Text = "ToolStrip1"
        '
        'frmNachtdienstListe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(774, 454)
        Me.Controls.Add(Me.dgData)
        Me.Controls.Add(Me.tsCompanies)
        Me.Controls.Add(Me.tsTools)
        Me.Controls.Add(Me.tsHead)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Fixed_NoIcon
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.MaximizeBox = True
        Me.Name = "frmNachtdienstListe"
        Me.Text = "Nachtdienste"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHead, 0)
        Me.Controls.SetChildIndex(Me.tsTools, 0)
        Me.Controls.SetChildIndex(Me.tsCompanies, 0)
        Me.Controls.SetChildIndex(Me.dgData, 0)
        Me.tsHead.ResumeLayout(False)
        Me.tsHead.PerformLayout()
        Me.tsTools.ResumeLayout(False)
        Me.tsTools.PerformLayout()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsHead As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblFirmaID As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscmdPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents dgData As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents tscmdRefresh As ToolStripButton
    Friend WithEvents tsdpsDate As DRATEREX.DatePeriodSelectorItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tscmdYear As ToolStripButton
    Friend WithEvents tscmdMonth As ToolStripButton
    Friend WithEvents tscmdYearSinceNow As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tsmiOptionen As ToolStripDropDownButton
    Friend WithEvents mickShowBD As ToolStripMenuItem
    Friend WithEvents mickRemMonthPerUser As ToolStripMenuItem
    Friend WithEvents mickShowNotes As ToolStripMenuItem
    Friend WithEvents tsCompanies As System.Windows.Forms.ToolStrip
End Class
