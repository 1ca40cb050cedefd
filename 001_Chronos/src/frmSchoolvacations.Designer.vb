<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSchoolvacations
    Inherits ATFormEx

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSchoolvacations))
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdDelete = New System.Windows.Forms.ToolStripButton()
        Me.tscmdEdit = New System.Windows.Forms.ToolStripButton()
        Me.tscmdNew = New System.Windows.Forms.ToolStripButton()
        Me.tslblCompany = New System.Windows.Forms.ToolStripLabel()
        Me.dgData = New System.Windows.Forms.DataGridView()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMAName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBeginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEnde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKommentar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateChange = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tlpHeader = New System.Windows.Forms.TableLayoutPanel()
        Me.lblFromJob = New System.Windows.Forms.Label()
        Me.cbVacJob = New System.Windows.Forms.ComboBox()
        Me.tsHeader.SuspendLayout()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.ToolStripSeparator1, Me.tscmdDelete, Me.tscmdEdit, Me.tscmdNew, Me.tslblCompany})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(731, 39)
        Me.tsHeader.TabIndex = 87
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdDelete
        '
        Me.tscmdDelete.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdDelete.Image = My.Resources.ApoM_Icons.edit_delete
        Me.tscmdDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdDelete.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDelete.Name = "tscmdDelete"
        Me.tscmdDelete.Size = New System.Drawing.Size(95, 36)
        Me.tscmdDelete.Text = "&Löschen"
        Me.tscmdDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdEdit
        '
        Me.tscmdEdit.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdEdit.Image = My.Resources.ApoM_Icons.edit
        Me.tscmdEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdEdit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdEdit.Name = "tscmdEdit"
        Me.tscmdEdit.Size = New System.Drawing.Size(112, 36)
        Me.tscmdEdit.Text = "&Bearbeiten"
        Me.tscmdEdit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdNew
        '
        Me.tscmdNew.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdNew.Image = My.Resources.ApoM_Icons.list_add
        Me.tscmdNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdNew.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdNew.Name = "tscmdNew"
        Me.tscmdNew.Size = New System.Drawing.Size(68, 36)
        Me.tscmdNew.Text = "&Neu"
        Me.tscmdNew.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tslblCompany
        '
        Me.tslblCompany.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblCompany.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblCompany.Name = "tslblCompany"
        Me.tslblCompany.Size = New System.Drawing.Size(85, 36)
        Me.tslblCompany.Text = "ACME Inc"
        '
        'dgData
        '
        Me.dgData.AllowUserToAddRows = False
        Me.dgData.AllowUserToDeleteRows = False
        Me.dgData.AllowUserToResizeRows = False
        Me.dgData.BackgroundColor = System.Drawing.Color.White
        Me.dgData.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cMAName, Me.cBeginn, Me.cEnde, Me.cKommentar, Me.DateChange})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgData.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgData.Location = New System.Drawing.Point(3, 107)
        Me.dgData.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.dgData.MultiSelect = False
        Me.dgData.Name = "dgData"
        Me.dgData.ReadOnly = True
        Me.dgData.RowHeadersVisible = False
        Me.dgData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgData.Size = New System.Drawing.Size(731, 314)
        Me.dgData.TabIndex = 90
        '
        'cID
        '
        Me.cID.DataPropertyName = "ID"
        Me.cID.HeaderText = "ID"
        Me.cID.Name = "cID"
        Me.cID.ReadOnly = True
        Me.cID.Visible = False
        '
        'cMAName
        '
        Me.cMAName.DataPropertyName = "FirmaID"
        Me.cMAName.HeaderText = "FirmaID"
        Me.cMAName.Name = "cMAName"
        Me.cMAName.ReadOnly = True
        Me.cMAName.Visible = False
        '
        'cBeginn
        '
        Me.cBeginn.DataPropertyName = "Beginn"
        Me.cBeginn.HeaderText = "Beginn"
        Me.cBeginn.Name = "cBeginn"
        Me.cBeginn.ReadOnly = True
        '
        'cEnde
        '
        Me.cEnde.DataPropertyName = "Ende"
        Me.cEnde.HeaderText = "Ende"
        Me.cEnde.Name = "cEnde"
        Me.cEnde.ReadOnly = True
        '
        'cKommentar
        '
        Me.cKommentar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cKommentar.DataPropertyName = "Kommentar"
        Me.cKommentar.HeaderText = "Kommentar"
        Me.cKommentar.MinimumWidth = 100
        Me.cKommentar.Name = "cKommentar"
        Me.cKommentar.ReadOnly = True
        '
        'DateChange
        '
        Me.DateChange.DataPropertyName = "DateChange"
        Me.DateChange.HeaderText = "Geändert"
        Me.DateChange.Name = "DateChange"
        Me.DateChange.ReadOnly = True
        '
        'tlpHeader
        '
        Me.tlpHeader.AutoSize = True
        Me.tlpHeader.ColumnCount = 2
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.Controls.Add(Me.lblFromJob, 0, 1)
        Me.tlpHeader.Controls.Add(Me.cbVacJob, 1, 1)
        Me.tlpHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpHeader.Location = New System.Drawing.Point(3, 69)
        Me.tlpHeader.Name = "tlpHeader"
        Me.tlpHeader.RowCount = 3
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tlpHeader.Size = New System.Drawing.Size(731, 38)
        Me.tlpHeader.TabIndex = 91
        '
        'lblFromJob
        '
        Me.lblFromJob.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFromJob.AutoSize = True
        Me.lblFromJob.Location = New System.Drawing.Point(3, 12)
        Me.lblFromJob.Name = "lblFromJob"
        Me.lblFromJob.Size = New System.Drawing.Size(331, 14)
        Me.lblFromJob.TabIndex = 0
        Me.lblFromJob.Text = "In den Ferien folgende Tätigkeit trotzdem anzeigen"
        '
        'cbVacJob
        '
        Me.cbVacJob.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbVacJob.FormattingEnabled = True
        Me.cbVacJob.Location = New System.Drawing.Point(340, 8)
        Me.cbVacJob.Name = "cbVacJob"
        Me.cbVacJob.Size = New System.Drawing.Size(121, 22)
        Me.cbVacJob.TabIndex = 1
        '
        'frmSchoolvacations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(737, 424)
        Me.Controls.Add(Me.dgData)
        Me.Controls.Add(Me.tlpHeader)
        Me.Controls.Add(Me.tsHeader)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.weather_clear
        Me.Name = "frmSchoolvacations"
        Me.ShowIcon = False
        Me.Text = "Ferientage planen"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.tlpHeader, 0)
        Me.Controls.SetChildIndex(Me.dgData, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpHeader.ResumeLayout(False)
        Me.tlpHeader.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsHeader As ToolStrip
    Friend WithEvents tscmdRefresh As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tscmdDelete As ToolStripButton
    Friend WithEvents tscmdEdit As ToolStripButton
    Friend WithEvents tscmdNew As ToolStripButton
    Friend WithEvents tslblCompany As ToolStripLabel
    Friend WithEvents dgData As DataGridView
    Friend WithEvents cID As DataGridViewTextBoxColumn
    Friend WithEvents cMAName As DataGridViewTextBoxColumn
    Friend WithEvents cBeginn As DataGridViewTextBoxColumn
    Friend WithEvents cEnde As DataGridViewTextBoxColumn
    Friend WithEvents cKommentar As DataGridViewTextBoxColumn
    Friend WithEvents DateChange As DataGridViewTextBoxColumn
    Friend WithEvents tlpHeader As TableLayoutPanel
    Friend WithEvents lblFromJob As Label
    Friend WithEvents cbVacJob As System.Windows.Forms.ComboBox
End Class
