<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelayList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelayList))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tsHead = New System.Windows.Forms.ToolStrip()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tsdpsDate = New DRATEREX.DatePeriodSelectorItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdLastWeek = New System.Windows.Forms.ToolStripButton()
        Me.tscmdLastMonth = New System.Windows.Forms.ToolStripButton()
        Me.dgData = New System.Windows.Forms.DataGridView()
        Me.cNachname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVorname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBeginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBestaetigtum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDiff = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsHead.SuspendLayout()
        Me.tsTools.SuspendLayout()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHead
        '
        Me.tsHead.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblFirmaID, Me.tscmdRefresh, Me.tscmdPrint})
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
        Me.tslblFirmaID.Text = "Beispiel KG"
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
        'tsTools
        '
        Me.tsTools.AutoSize = False
        Me.tsTools.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsTools.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.tsdpsDate, Me.ToolStripSeparator1, Me.tscmdLastWeek, Me.tscmdLastMonth})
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
        Me.tsdpsDate.Text = "07.10.2015 - 07.10.2015"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tscmdLastWeek
        '
        Me.tscmdLastWeek.Image = CType(resources.GetObject("tscmdLastWeek.Image"), System.Drawing.Image)
        Me.tscmdLastWeek.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdLastWeek.Name = "tscmdLastWeek"
        Me.tscmdLastWeek.Size = New System.Drawing.Size(117, 22)
        Me.tscmdLastWeek.Text = "letzten 7 Tage"
        '
        'tscmdLastMonth
        '
        Me.tscmdLastMonth.Image = CType(resources.GetObject("tscmdLastMonth.Image"), System.Drawing.Image)
        Me.tscmdLastMonth.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdLastMonth.Name = "tscmdLastMonth"
        Me.tscmdLastMonth.Size = New System.Drawing.Size(125, 22)
        Me.tscmdLastMonth.Text = "letzten 31 Tage"
        '
        'dgData
        '
        Me.dgData.AllowUserToAddRows = False
        Me.dgData.AllowUserToDeleteRows = False
        Me.dgData.AllowUserToResizeRows = False
        Me.dgData.BackgroundColor = System.Drawing.Color.White
        Me.dgData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cNachname, Me.cVorname, Me.cDatum, Me.cBeginn, Me.cBestaetigtum, Me.cDiff})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgData.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgData.Location = New System.Drawing.Point(3, 94)
        Me.dgData.Name = "dgData"
        Me.dgData.ReadOnly = True
        Me.dgData.RowHeadersVisible = False
        Me.dgData.Size = New System.Drawing.Size(958, 301)
        Me.dgData.TabIndex = 88
        '
        'cNachname
        '
        Me.cNachname.DataPropertyName = "nachname"
        Me.cNachname.HeaderText = "Nachname"
        Me.cNachname.Name = "cNachname"
        Me.cNachname.ReadOnly = True
        '
        'cVorname
        '
        Me.cVorname.DataPropertyName = "vorname"
        Me.cVorname.HeaderText = "Vorname"
        Me.cVorname.Name = "cVorname"
        Me.cVorname.ReadOnly = True
        '
        'cDatum
        '
        Me.cDatum.DataPropertyName = "datum"
        Me.cDatum.HeaderText = "Datum"
        Me.cDatum.Name = "cDatum"
        Me.cDatum.ReadOnly = True
        '
        'cBeginn
        '
        Me.cBeginn.DataPropertyName = "beginn"
        DataGridViewCellStyle9.Format = "t"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.cBeginn.DefaultCellStyle = DataGridViewCellStyle9
        Me.cBeginn.HeaderText = "Beginn"
        Me.cBeginn.Name = "cBeginn"
        Me.cBeginn.ReadOnly = True
        '
        'cBestaetigtum
        '
        Me.cBestaetigtum.DataPropertyName = "Bestätigt am"
        DataGridViewCellStyle8.Format = "dd.MM.yyyy HH:mm:ss"
        Me.cBestaetigtum.DefaultCellStyle = DataGridViewCellStyle8
        Me.cBestaetigtum.HeaderText = "Bestätigt am"
        Me.cBestaetigtum.Name = "cBestaetigtum"
        Me.cBestaetigtum.ReadOnly = True
        '
        'cDiff
        '
        Me.cDiff.DataPropertyName = "Diff (hh:mm:ss)"
        Me.cDiff.HeaderText = "Diff (hh:mm:ss)"
        Me.cDiff.Name = "cDiff"
        Me.cDiff.ReadOnly = True
        '
        'frmDelayList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 398)
        Me.Controls.Add(Me.dgData)
        Me.Controls.Add(Me.tsTools)
        Me.Controls.Add(Me.tsHead)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Style1
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.MaximizeBox = True
        Me.Name = "frmDelayList"
        Me.Text = "Verspätungen"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHead, 0)
        Me.Controls.SetChildIndex(Me.tsTools, 0)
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
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsdpsDate As DRATEREX.DatePeriodSelectorItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tscmdLastWeek As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdLastMonth As System.Windows.Forms.ToolStripButton
    Friend WithEvents cNachname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cVorname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDatum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cBeginn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cBestaetigtum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDiff As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
