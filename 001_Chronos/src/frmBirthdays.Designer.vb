<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBirthdays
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBirthdays))
		Me.tsHead = New System.Windows.Forms.ToolStrip()
		Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
		Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
		Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
		Me.dgData = New System.Windows.Forms.DataGridView()
		Me.tsHead.SuspendLayout()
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
		'dgData
		'
		Me.dgData.AllowUserToAddRows = False
		Me.dgData.AllowUserToDeleteRows = False
		Me.dgData.AllowUserToResizeRows = False
		Me.dgData.BackgroundColor = System.Drawing.Color.White
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
		DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
		Me.dgData.DefaultCellStyle = DataGridViewCellStyle1
		Me.dgData.Dock = System.Windows.Forms.DockStyle.Fill
		Me.dgData.Location = New System.Drawing.Point(3, 69)
		Me.dgData.Name = "dgData"
		Me.dgData.ReadOnly = True
		Me.dgData.RowHeadersVisible = False
		Me.dgData.Size = New System.Drawing.Size(958, 326)
		Me.dgData.TabIndex = 88
		'
		'frmBirthdays
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(964, 398)
		Me.Controls.Add(Me.dgData)
		Me.Controls.Add(Me.tsHead)
		Me.FormStyle = Base.ATForm.ATFormBorderStyle.SizableTopAndSides
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Image = My.Resources.ApoM_Icons.text_x_generic
		Me.MaximizeBox = True
		Me.Name = "frmBirthdays"
		Me.Text = "Geburtstage und Jubiläen"
		Me.UnpinBox = True
		Me.Controls.SetChildIndex(Me.tsHead, 0)
		Me.Controls.SetChildIndex(Me.dgData, 0)
		Me.tsHead.ResumeLayout(False)
		Me.tsHead.PerformLayout()
		CType(Me.dgData, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Friend WithEvents tsHead As System.Windows.Forms.ToolStrip
	Friend WithEvents tslblFirmaID As System.Windows.Forms.ToolStripLabel
	Friend WithEvents tscmdPrint As System.Windows.Forms.ToolStripButton
	Friend WithEvents dgData As System.Windows.Forms.DataGridView
	Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
End Class
