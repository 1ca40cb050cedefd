<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaetigkeit
    Inherits Global.Chronos.ATFormEx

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaetigkeit))
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgTaetigkeiten = New System.Windows.Forms.DataGridView()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFirmaID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cintFarbe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFarbe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKurz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cShowKurz = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cMinAnz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cForceColor = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cVisible = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cBereitschaft = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cAllIn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cdColor = New System.Windows.Forms.ColorDialog()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tscmdSave = New System.Windows.Forms.ToolStripButton()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.ssFooter = New System.Windows.Forms.StatusStrip()
        Me.tslblInfo = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.dgTaetigkeiten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsHeader.SuspendLayout()
        Me.ssFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgTaetigkeiten
        '
        Me.dgTaetigkeiten.AllowUserToDeleteRows = False
        Me.dgTaetigkeiten.AllowUserToResizeRows = False
        Me.dgTaetigkeiten.BackgroundColor = System.Drawing.Color.White
        Me.dgTaetigkeiten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgTaetigkeiten.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cFirmaID, Me.cName, Me.cintFarbe, Me.cFarbe, Me.cKurz, Me.cShowKurz, Me.cMinAnz, Me.cForceColor, Me.cVisible, Me.cBereitschaft, Me.cAllIn})
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgTaetigkeiten.DefaultCellStyle = DataGridViewCellStyle20
        Me.dgTaetigkeiten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTaetigkeiten.Location = New System.Drawing.Point(3, 69)
        Me.dgTaetigkeiten.Name = "dgTaetigkeiten"
        Me.dgTaetigkeiten.RowHeadersVisible = False
        Me.dgTaetigkeiten.Size = New System.Drawing.Size(894, 334)
        Me.dgTaetigkeiten.TabIndex = 0
        '
        'cID
        '
        Me.cID.DataPropertyName = "ID"
        DataGridViewCellStyle21.NullValue = "0"
        Me.cID.DefaultCellStyle = DataGridViewCellStyle21
        Me.cID.HeaderText = "ID"
        Me.cID.Name = "cID"
        Me.cID.Visible = False
        '
        'cFirmaID
        '
        Me.cFirmaID.DataPropertyName = "FirmaID"
        DataGridViewCellStyle22.NullValue = "0"
        Me.cFirmaID.DefaultCellStyle = DataGridViewCellStyle22
        Me.cFirmaID.HeaderText = "FirmaID"
        Me.cFirmaID.Name = "cFirmaID"
        Me.cFirmaID.Visible = False
        '
        'cName
        '
        Me.cName.DataPropertyName = "Name"
        Me.cName.HeaderText = "Name der Tätigkeit"
        Me.cName.MaxInputLength = 250
        Me.cName.Name = "cName"
        Me.cName.Width = 146
        '
        'cintFarbe
        '
        Me.cintFarbe.DataPropertyName = "Farbe"
        DataGridViewCellStyle23.NullValue = "0"
        Me.cintFarbe.DefaultCellStyle = DataGridViewCellStyle23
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
        'cKurz
        '
        Me.cKurz.DataPropertyName = "Kurz"
        Me.cKurz.HeaderText = "Kurz"
        Me.cKurz.MaxInputLength = 3
        Me.cKurz.Name = "cKurz"
        Me.cKurz.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'cShowKurz
        '
        Me.cShowKurz.DataPropertyName = "ShowKurz"
        Me.cShowKurz.FalseValue = "0"
        Me.cShowKurz.HeaderText = "Kurz im Monatszettel drucken"
        Me.cShowKurz.Name = "cShowKurz"
        Me.cShowKurz.ToolTipText = "Kurzbezeichnung im Monatszettel mit andrucken"
        Me.cShowKurz.TrueValue = "1"
        '
        'cMinAnz
        '
        Me.cMinAnz.DataPropertyName = "MinAnz"
        Me.cMinAnz.HeaderText = "Min. Anzahl"
        Me.cMinAnz.Name = "cMinAnz"
        Me.cMinAnz.Visible = False
        '
        'cForceColor
        '
        Me.cForceColor.DataPropertyName = "ForceColor"
        Me.cForceColor.FalseValue = "0"
        Me.cForceColor.HeaderText = "Erzwinge Farbe im Dienstplan"
        Me.cForceColor.Name = "cForceColor"
        Me.cForceColor.ToolTipText = "Erzwingt die Farbe der Tätigkeit im Dienstplan, auch wenn nach Namen oder Tätigke" & _
            "iten gefärbt wird."
        Me.cForceColor.TrueValue = "1"
        '
        'cVisible
        '
        Me.cVisible.DataPropertyName = "Visible"
        Me.cVisible.FalseValue = "0"
        Me.cVisible.HeaderText = "Anzeigen im Dienstplan"
        Me.cVisible.Name = "cVisible"
        Me.cVisible.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cVisible.ToolTipText = "Wenn aktiviert, wird diese Tätigkeit im Dienstplan angezeigt."
        Me.cVisible.TrueValue = "1"
        '
        'cBereitschaft
        '
        Me.cBereitschaft.DataPropertyName = "Bereitschaft"
        Me.cBereitschaft.FalseValue = "0"
        Me.cBereitschaft.HeaderText = "Bereitschaft"
        Me.cBereitschaft.Name = "cBereitschaft"
        Me.cBereitschaft.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cBereitschaft.ToolTipText = "Bereitschaftsdienste haben keine Lagezuschläge und werden IMMER 1:1 gerechnet."
        Me.cBereitschaft.TrueValue = "1"
        '
        'cAllIn
        '
        Me.cAllIn.DataPropertyName = "AllIn"
        Me.cAllIn.FalseValue = "0"
        Me.cAllIn.HeaderText = "All-In"
        Me.cAllIn.Name = "cAllIn"
        Me.cAllIn.ToolTipText = "All-In Stunden werden nicht als Mehrarbeitszeit gerechnet (zB ausbezahlte Stunden" & _
            ")."
        Me.cAllIn.TrueValue = "1"
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.tscmdLoeschen, Me.tscmdSave, Me.tslblFirmaID})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(894, 39)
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
        Me.tslblFirmaID.Text = "GA AG"
        '
        'ssFooter
        '
        Me.ssFooter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblInfo})
        Me.ssFooter.Location = New System.Drawing.Point(3, 403)
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.Size = New System.Drawing.Size(894, 22)
        Me.ssFooter.TabIndex = 87
        Me.ssFooter.Text = "StatusStrip1"
        '
        'tslblInfo
        '
        Me.tslblInfo.Name = "tslblInfo"
        Me.tslblInfo.Size = New System.Drawing.Size(0, 17)
        '
        'frmTaetigkeit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 428)
        Me.Controls.Add(Me.dgTaetigkeiten)
        Me.Controls.Add(Me.tsHeader)
        Me.Controls.Add(Me.ssFooter)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.NewStyle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.preferences_system_windows
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(404, 311)
        Me.Name = "frmTaetigkeit"
        Me.Text = "Tätigkeiten verwalten"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.ssFooter, 0)
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.dgTaetigkeiten, 0)
        CType(Me.dgTaetigkeiten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgTaetigkeiten As System.Windows.Forms.DataGridView
    Friend WithEvents cdColor As System.Windows.Forms.ColorDialog
    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ssFooter As System.Windows.Forms.StatusStrip
    Friend WithEvents tslblInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslblFirmaID As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cFirmaID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cintFarbe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cFarbe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cKurz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cShowKurz As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cMinAnz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cForceColor As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cVisible As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cBereitschaft As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cAllIn As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
