<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMitarbeiterImporter
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMitarbeiterImporter))
        Me.dgMitarbeiter = New System.Windows.Forms.DataGridView()
        Me.tsEmpfaenger = New System.Windows.Forms.ToolStrip()
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ssFooter = New System.Windows.Forms.StatusStrip()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.tslblCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tscmdCancel = New System.Windows.Forms.ToolStripButton()
        Me.tscmdOK = New System.Windows.Forms.ToolStripButton()
        Me.tslblDesc = New System.Windows.Forms.ToolStripLabel()
        Me.tsddSelect = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUnselectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSeperator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miInvertSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.cChecked = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cUserId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cNachname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSwitchNames = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cVorname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cNick = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgMitarbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsEmpfaenger.SuspendLayout()
        Me.ssFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgMitarbeiter
        '
        Me.dgMitarbeiter.AllowUserToAddRows = False
        Me.dgMitarbeiter.AllowUserToDeleteRows = False
        Me.dgMitarbeiter.AllowUserToResizeRows = False
        Me.dgMitarbeiter.BackgroundColor = System.Drawing.Color.White
        Me.dgMitarbeiter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMitarbeiter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cChecked, Me.cUserId, Me.cNachname, Me.cSwitchNames, Me.cVorname, Me.cNick})
        Me.dgMitarbeiter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMitarbeiter.Location = New System.Drawing.Point(0, 63)
        Me.dgMitarbeiter.MultiSelect = False
        Me.dgMitarbeiter.Name = "dgMitarbeiter"
        Me.dgMitarbeiter.RowHeadersVisible = False
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.dgMitarbeiter.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMitarbeiter.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMitarbeiter.Size = New System.Drawing.Size(681, 309)
        Me.dgMitarbeiter.TabIndex = 13
        '
        'tsEmpfaenger
        '
        Me.tsEmpfaenger.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsEmpfaenger.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsEmpfaenger.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdCancel, Me.tscmdOK, Me.tsSeparator1, Me.tslblDesc, Me.tsddSelect})
        Me.tsEmpfaenger.Location = New System.Drawing.Point(0, 0)
        Me.tsEmpfaenger.Name = "tsEmpfaenger"
        Me.tsEmpfaenger.Size = New System.Drawing.Size(681, 39)
        Me.tsEmpfaenger.TabIndex = 12
        Me.tsEmpfaenger.Text = "ToolStrip1"
        '
        'tsSeparator1
        '
        Me.tsSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsSeparator1.Name = "tsSeparator1"
        Me.tsSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'ssFooter
        '
        Me.ssFooter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblCount})
        Me.ssFooter.Location = New System.Drawing.Point(0, 372)
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.Size = New System.Drawing.Size(681, 22)
        Me.ssFooter.TabIndex = 14
        Me.ssFooter.Text = "StatusStrip1"
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.lblDesc.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDesc.Location = New System.Drawing.Point(0, 39)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.lblDesc.Size = New System.Drawing.Size(633, 24)
        Me.lblDesc.TabIndex = 15
        Me.lblDesc.Text = "Die Spalten Nachname und Vorname können vor dem Import bearbeitet und ausgebesser" &
    "t werden."
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.HeaderText = ""
        Me.DataGridViewImageColumn1.Image = My.Resources.Resources.arrow_repeat___243_
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'tslblCount
        '
        Me.tslblCount.Image = My.Resources.ApoM_Icons.system_users
        Me.tslblCount.Name = "tslblCount"
        Me.tslblCount.Size = New System.Drawing.Size(152, 16)
        Me.tslblCount.Text = "0 von 0 ausgewählt."
        '
        'tscmdCancel
        '
        Me.tscmdCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdCancel.Image = CType(resources.GetObject("tscmdCancel.Image"), System.Drawing.Image)
        Me.tscmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdCancel.Name = "tscmdCancel"
        Me.tscmdCancel.Size = New System.Drawing.Size(110, 36)
        Me.tscmdCancel.Text = "&Abbrechen"
        Me.tscmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdOK
        '
        Me.tscmdOK.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdOK.Image = CType(resources.GetObject("tscmdOK.Image"), System.Drawing.Image)
        Me.tscmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdOK.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdOK.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdOK.Name = "tscmdOK"
        Me.tscmdOK.Size = New System.Drawing.Size(124, 36)
        Me.tscmdOK.Text = "&Übernehmen"
        Me.tscmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tslblDesc
        '
        Me.tslblDesc.Image = My.Resources.ApoM_Icons.system_users
        Me.tslblDesc.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tslblDesc.Name = "tslblDesc"
        Me.tslblDesc.Size = New System.Drawing.Size(32, 36)
        '
        'tsddSelect
        '
        Me.tsddSelect.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsddSelect.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miSelectAll, Me.miUnselectAll, Me.miSeperator1, Me.miInvertSelectAll})
        Me.tsddSelect.Image = My.Resources.ApoM_Icons.edit_find_replace
        Me.tsddSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsddSelect.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsddSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddSelect.Name = "tsddSelect"
        Me.tsddSelect.Size = New System.Drawing.Size(123, 36)
        Me.tsddSelect.Text = "Selektieren"
        Me.tsddSelect.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miSelectAll
        '
        Me.miSelectAll.Image = CType(resources.GetObject("miSelectAll.Image"), System.Drawing.Image)
        Me.miSelectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.miSelectAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.miSelectAll.Name = "miSelectAll"
        Me.miSelectAll.Size = New System.Drawing.Size(227, 38)
        Me.miSelectAll.Text = "Alle anwählen"
        Me.miSelectAll.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miUnselectAll
        '
        Me.miUnselectAll.Image = CType(resources.GetObject("miUnselectAll.Image"), System.Drawing.Image)
        Me.miUnselectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.miUnselectAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.miUnselectAll.Name = "miUnselectAll"
        Me.miUnselectAll.Size = New System.Drawing.Size(227, 38)
        Me.miUnselectAll.Text = "Alle abwählen"
        Me.miUnselectAll.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miSeperator1
        '
        Me.miSeperator1.Name = "miSeperator1"
        Me.miSeperator1.Size = New System.Drawing.Size(224, 6)
        '
        'miInvertSelectAll
        '
        Me.miInvertSelectAll.Image = CType(resources.GetObject("miInvertSelectAll.Image"), System.Drawing.Image)
        Me.miInvertSelectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.miInvertSelectAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.miInvertSelectAll.Name = "miInvertSelectAll"
        Me.miInvertSelectAll.Size = New System.Drawing.Size(227, 38)
        Me.miInvertSelectAll.Text = "Markierung umkehren"
        Me.miInvertSelectAll.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cChecked
        '
        Me.cChecked.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cChecked.DataPropertyName = "Checked"
        Me.cChecked.HeaderText = ""
        Me.cChecked.Name = "cChecked"
        Me.cChecked.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cChecked.Width = 5
        '
        'cUserId
        '
        Me.cUserId.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cUserId.DataPropertyName = "Id"
        Me.cUserId.HeaderText = "MA Nr"
        Me.cUserId.MaxInputLength = 50
        Me.cUserId.Name = "cUserId"
        Me.cUserId.Width = 68
        '
        'cNachname
        '
        Me.cNachname.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cNachname.DataPropertyName = "Nachname"
        Me.cNachname.HeaderText = "Nachname"
        Me.cNachname.MaxInputLength = 255
        Me.cNachname.Name = "cNachname"
        Me.cNachname.Width = 98
        '
        'cSwitchNames
        '
        Me.cSwitchNames.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cSwitchNames.HeaderText = ""
        Me.cSwitchNames.Image = My.Resources.ApoM_Icons.view_switch
        Me.cSwitchNames.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.cSwitchNames.Name = "cSwitchNames"
        Me.cSwitchNames.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cSwitchNames.Width = 30
        '
        'cVorname
        '
        Me.cVorname.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cVorname.DataPropertyName = "Vorname"
        Me.cVorname.HeaderText = "Vorname"
        Me.cVorname.MaxInputLength = 255
        Me.cVorname.Name = "cVorname"
        Me.cVorname.Width = 87
        '
        'cNick
        '
        Me.cNick.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cNick.DataPropertyName = "Nick"
        Me.cNick.HeaderText = "Kürzel"
        Me.cNick.MaxInputLength = 3
        Me.cNick.Name = "cNick"
        '
        'frmMitarbeiterImporter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(681, 394)
        Me.Controls.Add(Me.dgMitarbeiter)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.ssFooter)
        Me.Controls.Add(Me.tsEmpfaenger)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmMitarbeiterImporter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mitarbeiter importieren"
        CType(Me.dgMitarbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsEmpfaenger.ResumeLayout(False)
        Me.tsEmpfaenger.PerformLayout()
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgMitarbeiter As System.Windows.Forms.DataGridView
    Friend WithEvents tsEmpfaenger As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdOK As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblDesc As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsddSelect As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents miSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miUnselectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSeperator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miInvertSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ssFooter As StatusStrip
    Friend WithEvents tslblCount As ToolStripStatusLabel
    Friend WithEvents lblDesc As Label
    Friend WithEvents DataGridViewImageColumn1 As DataGridViewImageColumn
    Friend WithEvents cChecked As DataGridViewCheckBoxColumn
    Friend WithEvents cUserId As DataGridViewTextBoxColumn
    Friend WithEvents cNachname As DataGridViewTextBoxColumn
    Friend WithEvents cSwitchNames As DataGridViewImageColumn
    Friend WithEvents cVorname As DataGridViewTextBoxColumn
    Friend WithEvents cNick As DataGridViewTextBoxColumn
End Class
