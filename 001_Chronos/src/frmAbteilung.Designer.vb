<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbteilung
    Inherits Chronos.ATFormEx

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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbteilung))
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tscmdSave = New System.Windows.Forms.ToolStripButton()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.ssFooter = New System.Windows.Forms.StatusStrip()
        Me.tslblInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgAbteilung = New System.Windows.Forms.DataGridView()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cintFarbe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFarbe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cdColor = New System.Windows.Forms.ColorDialog()
        Me.tsHeader.SuspendLayout()
        Me.ssFooter.SuspendLayout()
        CType(Me.dgAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.tscmdLoeschen, Me.tscmdSave, Me.tslblFirmaID})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(591, 39)
        Me.tsHeader.TabIndex = 86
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
        Me.tslblFirmaID.Text = "Muster GmbH"
        '
        'ssFooter
        '
        Me.ssFooter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblInfo})
        Me.ssFooter.Location = New System.Drawing.Point(3, 273)
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.Size = New System.Drawing.Size(591, 22)
        Me.ssFooter.TabIndex = 89
        Me.ssFooter.Text = "StatusStrip1"
        '
        'tslblInfo
        '
        Me.tslblInfo.Name = "tslblInfo"
        Me.tslblInfo.Size = New System.Drawing.Size(0, 17)
        '
        'dgAbteilung
        '
        Me.dgAbteilung.AllowUserToDeleteRows = False
        Me.dgAbteilung.AllowUserToResizeRows = False
        Me.dgAbteilung.BackgroundColor = System.Drawing.Color.White
        Me.dgAbteilung.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgAbteilung.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cName, Me.cintFarbe, Me.cFarbe})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAbteilung.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgAbteilung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAbteilung.Location = New System.Drawing.Point(3, 69)
        Me.dgAbteilung.Name = "dgAbteilung"
        Me.dgAbteilung.RowHeadersVisible = False
        Me.dgAbteilung.Size = New System.Drawing.Size(591, 204)
        Me.dgAbteilung.TabIndex = 0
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
        'cName
        '
        Me.cName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cName.DataPropertyName = "Name"
        Me.cName.HeaderText = "Name der Abteilung"
        Me.cName.MaxInputLength = 250
        Me.cName.Name = "cName"
        '
        'cintFarbe
        '
        Me.cintFarbe.DataPropertyName = "Farbe"
        DataGridViewCellStyle3.NullValue = "0"
        Me.cintFarbe.DefaultCellStyle = DataGridViewCellStyle3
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
        'frmAbteilung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(597, 298)
        Me.Controls.Add(Me.dgAbteilung)
        Me.Controls.Add(Me.tsHeader)
        Me.Controls.Add(Me.ssFooter)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.ToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.preferences_system_windows
        Me.MaximizeBox = True
        Me.Name = "frmAbteilung"
        Me.ShowIcon = False
        Me.Text = "Abteilungen verwalten"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.ssFooter, 0)
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.dgAbteilung, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        CType(Me.dgAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsHeader As ToolStrip
    Friend WithEvents tscmdRefresh As ToolStripButton
    Friend WithEvents tscmdLoeschen As ToolStripButton
    Friend WithEvents tscmdSave As ToolStripButton
    Friend WithEvents ssFooter As StatusStrip
    Friend WithEvents tslblInfo As ToolStripStatusLabel
    Friend WithEvents dgAbteilung As DataGridView
    Friend WithEvents cID As DataGridViewTextBoxColumn
    Friend WithEvents cName As DataGridViewTextBoxColumn
    Friend WithEvents cintFarbe As DataGridViewTextBoxColumn
    Friend WithEvents cFarbe As DataGridViewTextBoxColumn
    Friend WithEvents cdColor As ColorDialog
    Friend WithEvents tslblFirmaID As ToolStripLabel
End Class
