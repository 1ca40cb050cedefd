<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MemberListDialog
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MemberListDialog))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tsEmpfaenger = New System.Windows.Forms.ToolStrip()
        Me.tscmdCancel = New System.Windows.Forms.ToolStripButton()
        Me.tscmdOK = New System.Windows.Forms.ToolStripButton()
        Me.tsSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblDesc = New System.Windows.Forms.ToolStripLabel()
        Me.tstxtSearch = New System.Windows.Forms.ToolStripTextBox()
        Me.tsddSelect = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUnselectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSeperator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miInvertSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ssFooter = New System.Windows.Forms.StatusStrip()
        Me.tslblCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgMitarbeiter = New System.Windows.Forms.DataGridView()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cChecked = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cNachname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVorname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFunktion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cf_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsEmpfaenger.SuspendLayout()
        Me.ssFooter.SuspendLayout()
        CType(Me.dgMitarbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsEmpfaenger
        '
        Me.tsEmpfaenger.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsEmpfaenger.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsEmpfaenger.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdCancel, Me.tscmdOK, Me.tsSeparator1, Me.tslblDesc, Me.tstxtSearch, Me.tsddSelect})
        Me.tsEmpfaenger.Location = New System.Drawing.Point(0, 0)
        Me.tsEmpfaenger.Name = "tsEmpfaenger"
        Me.tsEmpfaenger.Size = New System.Drawing.Size(759, 39)
        Me.tsEmpfaenger.TabIndex = 9
        Me.tsEmpfaenger.Text = "ToolStrip1"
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
        'tsSeparator1
        '
        Me.tsSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsSeparator1.Name = "tsSeparator1"
        Me.tsSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tslblDesc
        '
        Me.tslblDesc.Image = My.Resources.ApoM_Icons.system_users
        Me.tslblDesc.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tslblDesc.Name = "tslblDesc"
        Me.tslblDesc.Size = New System.Drawing.Size(82, 36)
        Me.tslblDesc.Text = "Suche:"
        '
        'tstxtSearch
        '
        Me.tstxtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tstxtSearch.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstxtSearch.Name = "tstxtSearch"
        Me.tstxtSearch.Size = New System.Drawing.Size(150, 39)
        '
        'tsddSelect
        '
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
        'ssFooter
        '
        Me.ssFooter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblCount})
        Me.ssFooter.Location = New System.Drawing.Point(0, 436)
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.Size = New System.Drawing.Size(759, 22)
        Me.ssFooter.TabIndex = 10
        Me.ssFooter.Text = "StatusStrip1"
        '
        'tslblCount
        '
        Me.tslblCount.Image = My.Resources.ApoM_Icons.system_users
        Me.tslblCount.Name = "tslblCount"
        Me.tslblCount.Size = New System.Drawing.Size(152, 17)
        Me.tslblCount.Text = "0 von 0 ausgewählt."
        '
        'dgMitarbeiter
        '
        Me.dgMitarbeiter.AllowUserToAddRows = False
        Me.dgMitarbeiter.AllowUserToDeleteRows = False
        Me.dgMitarbeiter.AllowUserToResizeRows = False
        Me.dgMitarbeiter.BackgroundColor = System.Drawing.Color.White
        Me.dgMitarbeiter.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SunkenHorizontal
        Me.dgMitarbeiter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMitarbeiter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cChecked, Me.cNachname, Me.cVorname, Me.cFunktion, Me.cf_Name})
        Me.dgMitarbeiter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMitarbeiter.Location = New System.Drawing.Point(0, 39)
        Me.dgMitarbeiter.MultiSelect = False
        Me.dgMitarbeiter.Name = "dgMitarbeiter"
        Me.dgMitarbeiter.RowHeadersVisible = False
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.dgMitarbeiter.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMitarbeiter.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMitarbeiter.Size = New System.Drawing.Size(759, 397)
        Me.dgMitarbeiter.TabIndex = 11
        '
        'cID
        '
        Me.cID.DataPropertyName = "ID"
        Me.cID.HeaderText = "ID"
        Me.cID.Name = "cID"
        Me.cID.ReadOnly = True
        Me.cID.Visible = False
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
        'cNachname
        '
        Me.cNachname.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cNachname.DataPropertyName = "Nachname"
        Me.cNachname.HeaderText = "Nachname"
        Me.cNachname.Name = "cNachname"
        Me.cNachname.ReadOnly = True
        Me.cNachname.Width = 98
        '
        'cVorname
        '
        Me.cVorname.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cVorname.DataPropertyName = "Vorname"
        Me.cVorname.HeaderText = "Vorname"
        Me.cVorname.Name = "cVorname"
        Me.cVorname.ReadOnly = True
        Me.cVorname.Width = 87
        '
        'cFunktion
        '
        Me.cFunktion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cFunktion.DataPropertyName = "FunktionName"
        Me.cFunktion.HeaderText = "Funktion"
        Me.cFunktion.Name = "cFunktion"
        Me.cFunktion.ReadOnly = True
        Me.cFunktion.Width = 86
        '
        'cf_Name
        '
        Me.cf_Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cf_Name.DataPropertyName = "FirmaName"
        Me.cf_Name.HeaderText = "Betrieb"
        Me.cf_Name.MinimumWidth = 30
        Me.cf_Name.Name = "cf_Name"
        Me.cf_Name.ReadOnly = True
        '
        'MemberListDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(759, 458)
        Me.Controls.Add(Me.dgMitarbeiter)
        Me.Controls.Add(Me.ssFooter)
        Me.Controls.Add(Me.tsEmpfaenger)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MinimizeBox = False
        Me.Name = "MemberListDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mitarbeiter auswählen"
        Me.tsEmpfaenger.ResumeLayout(False)
        Me.tsEmpfaenger.PerformLayout()
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        CType(Me.dgMitarbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsEmpfaenger As Windows.Forms.ToolStrip
    Friend WithEvents tscmdCancel As Windows.Forms.ToolStripButton
    Friend WithEvents tscmdOK As Windows.Forms.ToolStripButton
    Friend WithEvents tsSeparator1 As Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblDesc As Windows.Forms.ToolStripLabel
    Friend WithEvents tstxtSearch As Windows.Forms.ToolStripTextBox
    Friend WithEvents tsddSelect As Windows.Forms.ToolStripDropDownButton
    Friend WithEvents miSelectAll As Windows.Forms.ToolStripMenuItem
    Friend WithEvents miUnselectAll As Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSeperator1 As Windows.Forms.ToolStripSeparator
    Friend WithEvents miInvertSelectAll As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ssFooter As Windows.Forms.StatusStrip
    Friend WithEvents tslblCount As Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgMitarbeiter As Windows.Forms.DataGridView
    Friend WithEvents cID As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cChecked As Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cNachname As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cVorname As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cFunktion As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cf_Name As Windows.Forms.DataGridViewTextBoxColumn
End Class
