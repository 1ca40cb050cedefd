<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLesebestaetigung
    Inherits Chronos.ATFormEx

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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLesebestaetigung))
        Me.tsHead = New System.Windows.Forms.ToolStrip()
        Me.tslblMailBetreff = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsckShowDates = New System.Windows.Forms.ToolStripButton()
        Me.dgMitarbeiter = New System.Windows.Forms.DataGridView()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMitarbeiterID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cNachname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVorname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cfName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGesehenCk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cGesehen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGelesenCk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cGelesen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBestaetigtCk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cBestaetigt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsHead.SuspendLayout()
        CType(Me.dgMitarbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHead
        '
        Me.tsHead.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblMailBetreff, Me.tscmdPrint, Me.ToolStripSeparator1, Me.tsckShowDates})
        Me.tsHead.Location = New System.Drawing.Point(3, 30)
        Me.tsHead.Name = "tsHead"
        Me.tsHead.Size = New System.Drawing.Size(679, 39)
        Me.tsHead.TabIndex = 86
        Me.tsHead.Text = "ToolStrip1"
        '
        'tslblMailBetreff
        '
        Me.tslblMailBetreff.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblMailBetreff.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tslblMailBetreff.Name = "tslblMailBetreff"
        Me.tslblMailBetreff.Size = New System.Drawing.Size(216, 36)
        Me.tslblMailBetreff.Text = "Betreff: Angriff der Killerbienen"
        Me.tslblMailBetreff.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdPrint
        '
        Me.tscmdPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrint.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Size = New System.Drawing.Size(94, 36)
        Me.tscmdPrint.Text = "&Drucken"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tsckShowDates
        '
        Me.tsckShowDates.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsckShowDates.CheckOnClick = True
        Me.tsckShowDates.Image = My.Resources.Resources.CheckedFalse
        Me.tsckShowDates.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsckShowDates.Name = "tsckShowDates"
        Me.tsckShowDates.Size = New System.Drawing.Size(130, 36)
        Me.tsckShowDates.Text = "Datum anzeigen"
        '
        'dgMitarbeiter
        '
        Me.dgMitarbeiter.AllowUserToAddRows = False
        Me.dgMitarbeiter.AllowUserToDeleteRows = False
        Me.dgMitarbeiter.AllowUserToResizeRows = False
        Me.dgMitarbeiter.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgMitarbeiter.BackgroundColor = System.Drawing.Color.White
        Me.dgMitarbeiter.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SunkenHorizontal
        Me.dgMitarbeiter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgMitarbeiter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cMitarbeiterID, Me.cNachname, Me.cVorname, Me.cfName, Me.cGesehenCk, Me.cGesehen, Me.cGelesenCk, Me.cGelesen, Me.cBestaetigtCk, Me.cBestaetigt})
        Me.dgMitarbeiter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMitarbeiter.Location = New System.Drawing.Point(3, 69)
        Me.dgMitarbeiter.MultiSelect = False
        Me.dgMitarbeiter.Name = "dgMitarbeiter"
        Me.dgMitarbeiter.ReadOnly = True
        Me.dgMitarbeiter.RowHeadersVisible = False
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        Me.dgMitarbeiter.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgMitarbeiter.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMitarbeiter.Size = New System.Drawing.Size(679, 266)
        Me.dgMitarbeiter.TabIndex = 87
        '
        'cID
        '
        Me.cID.DataPropertyName = "ID"
        Me.cID.HeaderText = "ID"
        Me.cID.Name = "cID"
        Me.cID.ReadOnly = True
        Me.cID.Visible = False
        Me.cID.Width = 46
        '
        'cMitarbeiterID
        '
        Me.cMitarbeiterID.DataPropertyName = "MitarbeiterID"
        Me.cMitarbeiterID.HeaderText = "MitarbeiterID"
        Me.cMitarbeiterID.Name = "cMitarbeiterID"
        Me.cMitarbeiterID.ReadOnly = True
        Me.cMitarbeiterID.Visible = False
        Me.cMitarbeiterID.Width = 114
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
        Me.cVorname.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cVorname.DataPropertyName = "Vorname"
        Me.cVorname.HeaderText = "Vorname"
        Me.cVorname.MinimumWidth = 30
        Me.cVorname.Name = "cVorname"
        Me.cVorname.ReadOnly = True
        '
        'cfName
        '
        Me.cfName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cfName.DataPropertyName = "f_Name"
        Me.cfName.HeaderText = "Betrieb"
        Me.cfName.Name = "cfName"
        Me.cfName.ReadOnly = True
        Me.cfName.Width = 77
        '
        'cGesehenCk
        '
        Me.cGesehenCk.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cGesehenCk.DataPropertyName = "GesehenCK"
        Me.cGesehenCk.HeaderText = "Gesehen"
        Me.cGesehenCk.Name = "cGesehenCk"
        Me.cGesehenCk.ReadOnly = True
        Me.cGesehenCk.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.cGesehenCk.Width = 88
        '
        'cGesehen
        '
        Me.cGesehen.DataPropertyName = "Gesehen"
        Me.cGesehen.HeaderText = "Gesehen am"
        Me.cGesehen.Name = "cGesehen"
        Me.cGesehen.ReadOnly = True
        Me.cGesehen.Visible = False
        Me.cGesehen.Width = 111
        '
        'cGelesenCk
        '
        Me.cGelesenCk.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cGelesenCk.DataPropertyName = "GelesenCK"
        Me.cGelesenCk.HeaderText = "Gelesen"
        Me.cGelesenCk.Name = "cGelesenCk"
        Me.cGelesenCk.ReadOnly = True
        Me.cGelesenCk.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.cGelesenCk.Width = 83
        '
        'cGelesen
        '
        Me.cGelesen.DataPropertyName = "Gelesen"
        Me.cGelesen.HeaderText = "Gelesen am"
        Me.cGelesen.Name = "cGelesen"
        Me.cGelesen.ReadOnly = True
        Me.cGelesen.Visible = False
        Me.cGelesen.Width = 106
        '
        'cBestaetigtCk
        '
        Me.cBestaetigtCk.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cBestaetigtCk.DataPropertyName = "BestaetigtCK"
        Me.cBestaetigtCk.HeaderText = "Bestätigt"
        Me.cBestaetigtCk.Name = "cBestaetigtCk"
        Me.cBestaetigtCk.ReadOnly = True
        Me.cBestaetigtCk.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.cBestaetigtCk.Width = 89
        '
        'cBestaetigt
        '
        Me.cBestaetigt.DataPropertyName = "Bestaetigt"
        Me.cBestaetigt.HeaderText = "Bestätigt am"
        Me.cBestaetigt.Name = "cBestaetigt"
        Me.cBestaetigt.ReadOnly = True
        Me.cBestaetigt.Visible = False
        Me.cBestaetigt.Width = 112
        '
        'frmLesebestaetigung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(685, 338)
        Me.Controls.Add(Me.dgMitarbeiter)
        Me.Controls.Add(Me.tsHead)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Form
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.internet_mail
        Me.MaximizeBox = True
        Me.Name = "frmLesebestaetigung"
        Me.Text = "Lesebestätigungen"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHead, 0)
        Me.Controls.SetChildIndex(Me.dgMitarbeiter, 0)
        Me.tsHead.ResumeLayout(False)
        Me.tsHead.PerformLayout()
        CType(Me.dgMitarbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsHead As System.Windows.Forms.ToolStrip
    Friend WithEvents dgMitarbeiter As System.Windows.Forms.DataGridView
    Friend WithEvents tslblMailBetreff As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cMitarbeiterID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cNachname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cVorname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cfName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cGesehenCk As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cGesehen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cGelesenCk As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cGelesen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cBestaetigtCk As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cBestaetigt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsckShowDates As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator

End Class
