<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDRCheckResult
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
        Dim dgvHes_cFeiertage_C1_Style3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dgvHes_cDatum_P1_Style As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDRCheckResult))
        Me.tsHead = New System.Windows.Forms.ToolStrip()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.tscmdDoku = New System.Windows.Forms.ToolStripButton()
        Me.ssBottom = New System.Windows.Forms.StatusStrip()
        Me.sslblInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblWarn = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblExc = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.tscmdExc = New System.Windows.Forms.ToolStripButton()
        Me.tscmdWarn = New System.Windows.Forms.ToolStripButton()
        Me.tscmdInfo = New System.Windows.Forms.ToolStripButton()
        Me.dgMessages = New DataGridViewX()
        Me.cDatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cImage = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cMessage = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsHead.SuspendLayout()
        Me.ssBottom.SuspendLayout()
        Me.tsTools.SuspendLayout()
        CType(Me.dgMessages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHead
        '
        Me.tsHead.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblUsername, Me.tscmdRefresh, Me.tscmdPrint, Me.tscmdDoku})
        Me.tsHead.Location = New System.Drawing.Point(3, 30)
        Me.tsHead.Name = "tsHead"
        Me.tsHead.Size = New System.Drawing.Size(808, 39)
        Me.tsHead.TabIndex = 87
        Me.tsHead.Text = "ToolStrip1"
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(108, 36)
        Me.tslblUsername.Text = "Liam Neeson"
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
        Me.tscmdPrint.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Size = New System.Drawing.Size(94, 36)
        Me.tscmdPrint.Text = "&Drucken"
        Me.tscmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdDoku
        '
        Me.tscmdDoku.Image = My.Resources.ApoM_Icons.applications_internet
        Me.tscmdDoku.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdDoku.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdDoku.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDoku.Name = "tscmdDoku"
        Me.tscmdDoku.Size = New System.Drawing.Size(292, 36)
        Me.tscmdDoku.Text = "&Info: Arbeitszeit in Apothekenbetrieben"
        Me.tscmdDoku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ssBottom
        '
        Me.ssBottom.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.ssBottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sslblInfo, Me.sslblWarn, Me.sslblExc})
        Me.ssBottom.Location = New System.Drawing.Point(3, 432)
        Me.ssBottom.Name = "ssBottom"
        Me.ssBottom.Size = New System.Drawing.Size(808, 22)
        Me.ssBottom.TabIndex = 89
        Me.ssBottom.Text = "StatusStrip1"
        '
        'sslblInfo
        '
        Me.sslblInfo.Name = "sslblInfo"
        Me.sslblInfo.Size = New System.Drawing.Size(264, 17)
        Me.sslblInfo.Spring = True
        Me.sslblInfo.Text = "Hinweise"
        '
        'sslblWarn
        '
        Me.sslblWarn.Name = "sslblWarn"
        Me.sslblWarn.Size = New System.Drawing.Size(264, 17)
        Me.sslblWarn.Spring = True
        Me.sslblWarn.Text = "Warnungen"
        '
        'sslblExc
        '
        Me.sslblExc.Name = "sslblExc"
        Me.sslblExc.Size = New System.Drawing.Size(264, 17)
        Me.sslblExc.Spring = True
        Me.sslblExc.Text = "Fehler"
        '
        'tsTools
        '
        Me.tsTools.Font = New System.Drawing.Font("Verdana", 9.75!)
        Me.tsTools.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdExc, Me.tscmdWarn, Me.tscmdInfo})
        Me.tsTools.Location = New System.Drawing.Point(3, 69)
        Me.tsTools.Name = "tsTools"
        Me.tsTools.Size = New System.Drawing.Size(808, 25)
        Me.tsTools.TabIndex = 90
        Me.tsTools.Text = "ToolStrip1"
        '
        'tscmdExc
        '
        Me.tscmdExc.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdExc.Checked = True
        Me.tscmdExc.CheckOnClick = True
        Me.tscmdExc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tscmdExc.Image = My.Resources.ApoM_Icons.dialog_error
        Me.tscmdExc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdExc.Name = "tscmdExc"
        Me.tscmdExc.Size = New System.Drawing.Size(130, 22)
        Me.tscmdExc.Text = "Fehler anzeigen"
        '
        'tscmdWarn
        '
        Me.tscmdWarn.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdWarn.Checked = True
        Me.tscmdWarn.CheckOnClick = True
        Me.tscmdWarn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tscmdWarn.Image = My.Resources.ApoM_Icons.dialog_warning
        Me.tscmdWarn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdWarn.Name = "tscmdWarn"
        Me.tscmdWarn.Size = New System.Drawing.Size(163, 22)
        Me.tscmdWarn.Text = "Warnungen anzeigen"
        '
        'tscmdInfo
        '
        Me.tscmdInfo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdInfo.Checked = True
        Me.tscmdInfo.CheckOnClick = True
        Me.tscmdInfo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tscmdInfo.Image = My.Resources.ApoM_Icons.dialog_information
        Me.tscmdInfo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdInfo.Name = "tscmdInfo"
        Me.tscmdInfo.Size = New System.Drawing.Size(147, 22)
        Me.tscmdInfo.Text = "Hinweise anzeigen"
        '
        'dgMessages
        '
        Me.dgMessages.AllowUserToAddRows = False
        Me.dgMessages.AllowUserToDeleteRows = False
        Me.dgMessages.AllowUserToResizeColumns = False
        Me.dgMessages.AllowUserToResizeRows = False
        Me.dgMessages.BackgroundColor = System.Drawing.Color.White
        Me.dgMessages.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMessages.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMessages.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cDatum, Me.cImage, Me.cMessage})
        dgvHes_cFeiertage_C1_Style3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dgvHes_cFeiertage_C1_Style3.BackColor = System.Drawing.SystemColors.Window
        dgvHes_cFeiertage_C1_Style3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dgvHes_cFeiertage_C1_Style3.ForeColor = System.Drawing.SystemColors.ControlText
        dgvHes_cFeiertage_C1_Style3.SelectionBackColor = System.Drawing.Color.LightBlue
        dgvHes_cFeiertage_C1_Style3.SelectionForeColor = System.Drawing.Color.Black
        dgvHes_cFeiertage_C1_Style3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMessages.DefaultCellStyle = dgvHes_cFeiertage_C1_Style3
        Me.dgMessages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMessages.HighlightColor = System.Drawing.Color.Empty
        Me.dgMessages.HighlightIgnoreCols = Nothing
        Me.dgMessages.HighlightMode = DataGridViewX.HighlightModes.FullRow
        Me.dgMessages.HighlightOnMouseOver = True
        Me.dgMessages.Location = New System.Drawing.Point(3, 94)
        Me.dgMessages.Name = "dgMessages"
        Me.dgMessages.ReadOnly = True
        Me.dgMessages.RowHeadersVisible = False
        Me.dgMessages.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMessages.Size = New System.Drawing.Size(808, 338)
        Me.dgMessages.TabIndex = 88
        '
        'cDatum
        '
        Me.cDatum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        dgvHes_cDatum_P1_Style.Format = "d"
        Me.cDatum.DefaultCellStyle = dgvHes_cDatum_P1_Style
        Me.cDatum.HeaderText = "Datum"
        Me.cDatum.Name = "cDatum"
        Me.cDatum.ReadOnly = True
        Me.cDatum.Width = 73
        '
        'cImage
        '
        Me.cImage.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cImage.HeaderText = ""
        Me.cImage.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.cImage.Name = "cImage"
        Me.cImage.ReadOnly = True
        Me.cImage.Width = 5
        '
        'cMessage
        '
        Me.cMessage.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cMessage.HeaderText = "Nachricht"
        Me.cMessage.Name = "cMessage"
        Me.cMessage.ReadOnly = True
        '
        'frmDRCheckResult
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(814, 457)
        Me.Controls.Add(Me.dgMessages)
        Me.Controls.Add(Me.tsTools)
        Me.Controls.Add(Me.ssBottom)
        Me.Controls.Add(Me.tsHead)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.system_search
        Me.Name = "frmDRCheckResult"
        Me.Text = "Durchrechungsprüfung: Ergebnis"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHead, 0)
        Me.Controls.SetChildIndex(Me.ssBottom, 0)
        Me.Controls.SetChildIndex(Me.tsTools, 0)
        Me.Controls.SetChildIndex(Me.dgMessages, 0)
        Me.tsHead.ResumeLayout(False)
        Me.tsHead.PerformLayout()
        Me.ssBottom.ResumeLayout(False)
        Me.ssBottom.PerformLayout()
        Me.tsTools.ResumeLayout(False)
        Me.tsTools.PerformLayout()
        CType(Me.dgMessages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsHead As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblUsername As System.Windows.Forms.ToolStripLabel
    Friend WithEvents dgMessages As DataGridViewX
    Friend WithEvents tscmdPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ssBottom As System.Windows.Forms.StatusStrip
    Friend WithEvents sslblInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sslblWarn As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sslblExc As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cDatum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cImage As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents cMessage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdExc As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdWarn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdInfo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdDoku As System.Windows.Forms.ToolStripButton
End Class
