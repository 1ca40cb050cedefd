<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFunktion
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFunktion))
        Me.cdColor = New System.Windows.Forms.ColorDialog
        Me.tsHeader = New System.Windows.Forms.ToolStrip
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton
        Me.tscmdLoeschen = New System.Windows.Forms.ToolStripButton
        Me.tscmdSave = New System.Windows.Forms.ToolStripButton
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel
        Me.ssFooter = New System.Windows.Forms.StatusStrip
        Me.tslblInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.dgFunktionen = New System.Windows.Forms.DataGridView
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cFirmaID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cMinAnz = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cintFarbe = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cFarbe = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.tsHeader.SuspendLayout()
        Me.ssFooter.SuspendLayout()
        CType(Me.dgFunktionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.tscmdLoeschen, Me.tscmdSave, Me.tslblFirmaID})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(608, 39)
        Me.tsHeader.TabIndex = 85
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
        'tscmdLoeschen
        '
        Me.tscmdLoeschen.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdLoeschen.Image = My.Resources.ApoM_Icons.edit_delete
        Me.tscmdLoeschen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdLoeschen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdLoeschen.Name = "tscmdLoeschen"
        Me.tscmdLoeschen.Size = New System.Drawing.Size(95, 36)
        Me.tscmdLoeschen.Text = "&Löschen"
        Me.tscmdLoeschen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdSave
        '
        Me.tscmdSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdSave.Image = My.Resources.ApoM_Icons.document_save
        Me.tscmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdSave.Name = "tscmdSave"
        Me.tscmdSave.Size = New System.Drawing.Size(105, 36)
        Me.tscmdSave.Text = "&Speichern"
        Me.tscmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        Me.tslblFirmaID.Size = New System.Drawing.Size(65, 36)
        Me.tslblFirmaID.Text = "Beispiel GmbH"
        '
        'ssFooter
        '
        Me.ssFooter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblInfo})
        Me.ssFooter.Location = New System.Drawing.Point(3, 395)
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.Size = New System.Drawing.Size(608, 22)
        Me.ssFooter.TabIndex = 86
        Me.ssFooter.Text = "StatusStrip1"
        '
        'tslblInfo
        '
        Me.tslblInfo.Name = "tslblInfo"
        Me.tslblInfo.Size = New System.Drawing.Size(0, 17)
        '
        'dgFunktionen
        '
        Me.dgFunktionen.AllowUserToDeleteRows = False
        Me.dgFunktionen.AllowUserToResizeRows = False
        Me.dgFunktionen.BackgroundColor = System.Drawing.Color.White
        Me.dgFunktionen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFunktionen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cFirmaID, Me.cName, Me.cMinAnz, Me.cintFarbe, Me.cFarbe})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgFunktionen.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgFunktionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgFunktionen.Location = New System.Drawing.Point(3, 69)
        Me.dgFunktionen.Name = "dgFunktionen"
        Me.dgFunktionen.RowHeadersVisible = False
        Me.dgFunktionen.Size = New System.Drawing.Size(608, 326)
        Me.dgFunktionen.TabIndex = 0
        '
        'cID
        '
        Me.cID.DataPropertyName = "ID"
        DataGridViewCellStyle2.NullValue = "0"
        Me.cID.DefaultCellStyle = DataGridViewCellStyle2
        Me.cID.HeaderText = "ID"
        Me.cID.Name = "cID"
        Me.cID.Visible = False
        '
        'cFirmaID
        '
        Me.cFirmaID.DataPropertyName = "FirmaID"
        DataGridViewCellStyle3.NullValue = "0"
        Me.cFirmaID.DefaultCellStyle = DataGridViewCellStyle3
        Me.cFirmaID.HeaderText = "FirmaID"
        Me.cFirmaID.Name = "cFirmaID"
        Me.cFirmaID.Visible = False
        '
        'cName
        '
        Me.cName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cName.DataPropertyName = "Name"
        Me.cName.HeaderText = "Name der Funktion"
        Me.cName.MaxInputLength = 250
        Me.cName.Name = "cName"
        '
        'cMinAnz
        '
        Me.cMinAnz.DataPropertyName = "MinAnz"
        Me.cMinAnz.HeaderText = "Min. Anzahl"
        Me.cMinAnz.MaxInputLength = 3
        Me.cMinAnz.Name = "cMinAnz"
        '
        'cintFarbe
        '
        Me.cintFarbe.DataPropertyName = "Farbe"
        DataGridViewCellStyle4.NullValue = "0"
        Me.cintFarbe.DefaultCellStyle = DataGridViewCellStyle4
        Me.cintFarbe.HeaderText = "intFarbe"
        Me.cintFarbe.Name = "cintFarbe"
        Me.cintFarbe.Visible = False
        '
        'cFarbe
        '
        Me.cFarbe.HeaderText = "Farbe"
        Me.cFarbe.Name = "cFarbe"
        Me.cFarbe.ReadOnly = True
        '
        'frmFunktion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(614, 420)
        Me.Controls.Add(Me.dgFunktionen)
        Me.Controls.Add(Me.tsHeader)
        Me.Controls.Add(Me.ssFooter)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.UserControlHosting
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.preferences_system_windows
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(404, 311)
        Me.Name = "frmFunktion"
        Me.Text = "Funktionen verwalten"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.ssFooter, 0)
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.dgFunktionen, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        CType(Me.dgFunktionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cdColor As System.Windows.Forms.ColorDialog
    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ssFooter As System.Windows.Forms.StatusStrip
    Friend WithEvents tslblInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgFunktionen As System.Windows.Forms.DataGridView
    Friend WithEvents cID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cFirmaID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cMinAnz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cintFarbe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cFarbe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tslblFirmaID As System.Windows.Forms.ToolStripLabel
End Class
