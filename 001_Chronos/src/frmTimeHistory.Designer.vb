<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimeHistory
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTimeHistory))
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tsSplitter = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdRestore = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgMember = New Chronos.DataGridViewX()
        Me.cNachname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVorname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFunktion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ssMember = New System.Windows.Forms.StatusStrip()
        Me.sslblMember = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgTimeData = New Chronos.DataGridViewX()
        Me.cZeitstempel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ssTime = New System.Windows.Forms.StatusStrip()
        Me.sslblTime = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsHeader.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgMember, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssMember.SuspendLayout()
        CType(Me.dgTimeData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssTime.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.tslblFirmaID, Me.tsSplitter, Me.tscmdRestore})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(675, 39)
        Me.tsHeader.TabIndex = 88
        Me.tsHeader.Text = "ToolStrip1"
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
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        Me.tslblFirmaID.Size = New System.Drawing.Size(65, 36)
        Me.tslblFirmaID.Text = "Musterfirma"
        '
        'tsSplitter
        '
        Me.tsSplitter.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsSplitter.Name = "tsSplitter"
        Me.tsSplitter.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdRestore
        '
        Me.tscmdRestore.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRestore.Image = My.Resources.ApoM_Icons.pack_send
        Me.tscmdRestore.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRestore.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRestore.Name = "tscmdRestore"
        Me.tscmdRestore.Size = New System.Drawing.Size(151, 36)
        Me.tscmdRestore.Text = "Wiederherstellen"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 69)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgMember)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ssMember)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgTimeData)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ssTime)
        Me.SplitContainer1.Size = New System.Drawing.Size(675, 345)
        Me.SplitContainer1.SplitterDistance = 419
        Me.SplitContainer1.TabIndex = 91
        '
        'dgMember
        '
        Me.dgMember.AllowUserToAddRows = False
        Me.dgMember.AllowUserToDeleteRows = False
        Me.dgMember.AllowUserToResizeRows = False
        Me.dgMember.BackgroundColor = System.Drawing.Color.White
        Me.dgMember.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMember.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMember.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cNachname, Me.cVorname, Me.cFunktion})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMember.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgMember.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMember.HighlightColor = System.Drawing.Color.Empty
        Me.dgMember.HighlightIgnoreCols = Nothing
        Me.dgMember.HighlightMode = Chronos.DataGridViewX.HighlightModes.FullRow
        Me.dgMember.HighlightOnMouseOver = True
        Me.dgMember.Location = New System.Drawing.Point(0, 20)
        Me.dgMember.MultiSelect = False
        Me.dgMember.Name = "dgMember"
        Me.dgMember.ReadOnly = True
        Me.dgMember.RowHeadersVisible = False
        Me.dgMember.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMember.Size = New System.Drawing.Size(419, 303)
        Me.dgMember.TabIndex = 90
        '
        'cNachname
        '
        Me.cNachname.DataPropertyName = "Nachname"
        Me.cNachname.HeaderText = "Nachname"
        Me.cNachname.Name = "cNachname"
        Me.cNachname.ReadOnly = True
        '
        'cVorname
        '
        Me.cVorname.DataPropertyName = "Vorname"
        Me.cVorname.HeaderText = "Vorname"
        Me.cVorname.Name = "cVorname"
        Me.cVorname.ReadOnly = True
        '
        'cFunktion
        '
        Me.cFunktion.DataPropertyName = "Funktion"
        Me.cFunktion.HeaderText = "Funktion"
        Me.cFunktion.Name = "cFunktion"
        Me.cFunktion.ReadOnly = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 93
        Me.Label2.Text = "Mitarbeiter"
        '
        'ssMember
        '
        Me.ssMember.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssMember.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sslblMember})
        Me.ssMember.Location = New System.Drawing.Point(0, 323)
        Me.ssMember.Name = "ssMember"
        Me.ssMember.Size = New System.Drawing.Size(419, 22)
        Me.ssMember.SizingGrip = False
        Me.ssMember.TabIndex = 94
        Me.ssMember.Text = "StatusStrip2"
        '
        'sslblMember
        '
        Me.sslblMember.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sslblMember.Name = "sslblMember"
        Me.sslblMember.Size = New System.Drawing.Size(56, 17)
        Me.sslblMember.Text = "Anzahl:"
        '
        'dgTimeData
        '
        Me.dgTimeData.AllowUserToAddRows = False
        Me.dgTimeData.AllowUserToDeleteRows = False
        Me.dgTimeData.AllowUserToResizeRows = False
        Me.dgTimeData.BackgroundColor = System.Drawing.Color.White
        Me.dgTimeData.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgTimeData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgTimeData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cZeitstempel})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgTimeData.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgTimeData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTimeData.HighlightColor = System.Drawing.Color.Empty
        Me.dgTimeData.HighlightIgnoreCols = Nothing
        Me.dgTimeData.HighlightMode = Chronos.DataGridViewX.HighlightModes.FullRow
        Me.dgTimeData.HighlightOnMouseOver = True
        Me.dgTimeData.Location = New System.Drawing.Point(0, 20)
        Me.dgTimeData.Name = "dgTimeData"
        Me.dgTimeData.ReadOnly = True
        Me.dgTimeData.RowHeadersVisible = False
        Me.dgTimeData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTimeData.Size = New System.Drawing.Size(252, 303)
        Me.dgTimeData.TabIndex = 91
        '
        'cZeitstempel
        '
        Me.cZeitstempel.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cZeitstempel.DataPropertyName = "Zeitstempel"
        Me.cZeitstempel.HeaderText = "Zeitstempel"
        Me.cZeitstempel.Name = "cZeitstempel"
        Me.cZeitstempel.ReadOnly = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.Label1.Size = New System.Drawing.Size(188, 20)
        Me.Label1.TabIndex = 92
        Me.Label1.Text = "Verarbeitete Stempelungen"
        '
        'ssTime
        '
        Me.ssTime.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssTime.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sslblTime})
        Me.ssTime.Location = New System.Drawing.Point(0, 323)
        Me.ssTime.Name = "ssTime"
        Me.ssTime.Size = New System.Drawing.Size(252, 22)
        Me.ssTime.SizingGrip = False
        Me.ssTime.TabIndex = 93
        Me.ssTime.Text = "StatusStrip1"
        '
        'sslblTime
        '
        Me.sslblTime.Name = "sslblTime"
        Me.sslblTime.Size = New System.Drawing.Size(54, 17)
        Me.sslblTime.Text = "Anzahl:"
        '
        'frmTimeHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(681, 417)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tsHeader)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Fixed
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.image_loading
        Me.MaximizeBox = True
        Me.Name = "frmTimeHistory"
        Me.Text = "Buchungshistorie"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgMember, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssMember.ResumeLayout(False)
        Me.ssMember.PerformLayout()
        CType(Me.dgTimeData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssTime.ResumeLayout(False)
        Me.ssTime.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslblFirmaID As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgMember As DataGridViewX
    Friend WithEvents dgTimeData As DataGridViewX
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cZeitstempel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ssMember As System.Windows.Forms.StatusStrip
    Friend WithEvents sslblMember As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ssTime As System.Windows.Forms.StatusStrip
    Friend WithEvents sslblTime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsSplitter As ToolStripSeparator
    Friend WithEvents tscmdRestore As ToolStripButton
    Friend WithEvents cNachname As DataGridViewTextBoxColumn
    Friend WithEvents cVorname As DataGridViewTextBoxColumn
    Friend WithEvents cFunktion As DataGridViewTextBoxColumn
End Class
