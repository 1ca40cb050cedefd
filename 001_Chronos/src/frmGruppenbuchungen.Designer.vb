<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGruppenbuchungen
    Inherits Chronos.ATFormEx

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
        Me.tsHead = New System.Windows.Forms.ToolStrip()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdDelete = New System.Windows.Forms.ToolStripButton()
        Me.tscmdSave = New System.Windows.Forms.ToolStripButton()
        Me.tscmdNew = New System.Windows.Forms.ToolStripButton()
        Me.dgGroups = New System.Windows.Forms.DataGridView()
        Me.cTagesdatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGrund = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cWert = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKommentar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cUserCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tlpEdit = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTagesdatum = New System.Windows.Forms.Label()
        Me.dtpTagesdatum = New System.Windows.Forms.DateTimePicker()
        Me.lblGrund = New System.Windows.Forms.Label()
        Me.cbGrund = New System.Windows.Forms.ComboBox()
        Me.lblWert = New System.Windows.Forms.Label()
        Me.nudWert = New System.Windows.Forms.NumericUpDown()
        Me.lblKommentar = New System.Windows.Forms.Label()
        Me.txtKommentar = New System.Windows.Forms.TextBox()
        Me.dgMitarbeiter = New System.Windows.Forms.DataGridView()
        Me.cChecked = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cNachname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVorname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFunktion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsHead.SuspendLayout()
        CType(Me.dgGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpEdit.SuspendLayout()
        CType(Me.nudWert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMitarbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHead
        '
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblFirmaID, Me.tscmdRefresh, Me.tscmdDelete, Me.tscmdSave, Me.tscmdNew})
        Me.tsHead.Name = "tsHead"
        Me.tsHead.TabIndex = 0
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Text = "&Aktualisieren"
        '
        'tscmdDelete
        '
        Me.tscmdDelete.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdDelete.Image = My.Resources.ApoM_Icons.edit_delete
        Me.tscmdDelete.Name = "tscmdDelete"
        Me.tscmdDelete.Text = "&Löschen"
        '
        'tscmdSave
        '
        Me.tscmdSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdSave.Image = My.Resources.ApoM_Icons.document_save
        Me.tscmdSave.Name = "tscmdSave"
        Me.tscmdSave.Text = "&Speichern"
        '
        'tscmdNew
        '
        Me.tscmdNew.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdNew.Image = My.Resources.ApoM_Icons.list_add
        Me.tscmdNew.Name = "tscmdNew"
        Me.tscmdNew.Text = "&Neu"
        '
        'dgGroups
        '
        Me.dgGroups.AllowUserToAddRows = False
        Me.dgGroups.AllowUserToDeleteRows = False
        Me.dgGroups.AllowUserToResizeRows = False
        Me.dgGroups.BackgroundColor = System.Drawing.Color.White
        Me.dgGroups.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cTagesdatum, Me.cGrund, Me.cWert, Me.cKommentar, Me.cUserCount})
        Me.dgGroups.Dock = System.Windows.Forms.DockStyle.Left
        Me.dgGroups.MultiSelect = False
        Me.dgGroups.Name = "dgGroups"
        Me.dgGroups.ReadOnly = True
        Me.dgGroups.RowHeadersVisible = False
        Me.dgGroups.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgGroups.Size = New System.Drawing.Size(480, 400)
        Me.dgGroups.TabIndex = 1
        '
        'cTagesdatum
        '
        Me.cTagesdatum.DataPropertyName = "Tagesdatum"
        Me.cTagesdatum.DefaultCellStyle.Format = "d"
        Me.cTagesdatum.HeaderText = "Datum"
        Me.cTagesdatum.Name = "cTagesdatum"
        Me.cTagesdatum.Width = 90
        '
        'cGrund
        '
        Me.cGrund.DataPropertyName = "GrundId"
        Me.cGrund.HeaderText = "Konto"
        Me.cGrund.Name = "cGrund"
        Me.cGrund.Width = 110
        '
        'cWert
        '
        Me.cWert.DataPropertyName = "Wert"
        Me.cWert.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cWert.DefaultCellStyle.Format = "F2"
        Me.cWert.HeaderText = "Wert"
        Me.cWert.Name = "cWert"
        Me.cWert.Width = 60
        '
        'cKommentar
        '
        Me.cKommentar.DataPropertyName = "ManKommentar"
        Me.cKommentar.HeaderText = "Kommentar"
        Me.cKommentar.Name = "cKommentar"
        Me.cKommentar.Width = 140
        '
        'cUserCount
        '
        Me.cUserCount.DataPropertyName = "UserCount"
        Me.cUserCount.HeaderText = "MA"
        Me.cUserCount.Name = "cUserCount"
        Me.cUserCount.Width = 50
        '
        'tlpEdit
        '
        Me.tlpEdit.AutoSize = True
        Me.tlpEdit.ColumnCount = 2
        Me.tlpEdit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpEdit.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpEdit.Controls.Add(Me.lblTagesdatum, 0, 0)
        Me.tlpEdit.Controls.Add(Me.dtpTagesdatum, 1, 0)
        Me.tlpEdit.Controls.Add(Me.lblGrund, 0, 1)
        Me.tlpEdit.Controls.Add(Me.cbGrund, 1, 1)
        Me.tlpEdit.Controls.Add(Me.lblWert, 0, 2)
        Me.tlpEdit.Controls.Add(Me.nudWert, 1, 2)
        Me.tlpEdit.Controls.Add(Me.lblKommentar, 0, 3)
        Me.tlpEdit.Controls.Add(Me.txtKommentar, 1, 3)
        Me.tlpEdit.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpEdit.Name = "tlpEdit"
        Me.tlpEdit.Padding = New System.Windows.Forms.Padding(6)
        Me.tlpEdit.RowCount = 4
        Me.tlpEdit.TabIndex = 2
        '
        'lblTagesdatum
        '
        Me.lblTagesdatum.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTagesdatum.AutoSize = True
        Me.lblTagesdatum.Name = "lblTagesdatum"
        Me.lblTagesdatum.Text = "Datum"
        '
        'dtpTagesdatum
        '
        Me.dtpTagesdatum.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTagesdatum.Name = "dtpTagesdatum"
        Me.dtpTagesdatum.Size = New System.Drawing.Size(130, 22)
        Me.dtpTagesdatum.TabIndex = 0
        '
        'lblGrund
        '
        Me.lblGrund.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblGrund.AutoSize = True
        Me.lblGrund.Name = "lblGrund"
        Me.lblGrund.Text = "Konto"
        '
        'cbGrund
        '
        Me.cbGrund.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrund.Name = "cbGrund"
        Me.cbGrund.Size = New System.Drawing.Size(200, 22)
        Me.cbGrund.TabIndex = 1
        '
        'lblWert
        '
        Me.lblWert.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblWert.AutoSize = True
        Me.lblWert.Name = "lblWert"
        Me.lblWert.Text = "Wert"
        '
        'nudWert
        '
        Me.nudWert.DecimalPlaces = 2
        Me.nudWert.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudWert.Minimum = New Decimal(New Integer() {9999, 0, 0, -2147483648})
        Me.nudWert.Name = "nudWert"
        Me.nudWert.Size = New System.Drawing.Size(100, 22)
        Me.nudWert.TabIndex = 2
        Me.nudWert.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblKommentar
        '
        Me.lblKommentar.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblKommentar.AutoSize = True
        Me.lblKommentar.Name = "lblKommentar"
        Me.lblKommentar.Text = "Kommentar"
        '
        'txtKommentar
        '
        Me.txtKommentar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtKommentar.MaxLength = 50
        Me.txtKommentar.Name = "txtKommentar"
        Me.txtKommentar.TabIndex = 3
        '
        'dgMitarbeiter
        '
        Me.dgMitarbeiter.AllowUserToAddRows = False
        Me.dgMitarbeiter.AllowUserToDeleteRows = False
        Me.dgMitarbeiter.AllowUserToResizeRows = False
        Me.dgMitarbeiter.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgMitarbeiter.BackgroundColor = System.Drawing.Color.White
        Me.dgMitarbeiter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cChecked, Me.cNachname, Me.cVorname, Me.cFunktion})
        Me.dgMitarbeiter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMitarbeiter.Name = "dgMitarbeiter"
        Me.dgMitarbeiter.RowHeadersVisible = False
        Me.dgMitarbeiter.TabIndex = 3
        '
        'cChecked
        '
        Me.cChecked.DataPropertyName = "Checked"
        Me.cChecked.FillWeight = 20.0!
        Me.cChecked.HeaderText = ""
        Me.cChecked.Name = "cChecked"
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
        Me.cFunktion.DataPropertyName = "FunktionName"
        Me.cFunktion.HeaderText = "Funktion"
        Me.cFunktion.Name = "cFunktion"
        Me.cFunktion.ReadOnly = True
        '
        'frmGruppenbuchungen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 500)
        Me.Controls.Add(Me.dgMitarbeiter)
        Me.Controls.Add(Me.tlpEdit)
        Me.Controls.Add(Me.dgGroups)
        Me.Controls.Add(Me.tsHead)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Global.Base.ATForm.ATFormBorderStyle.SubDialogBorder
        Me.Image = My.Resources.ApoM_Icons.system_users
        Me.MaximizeBox = True
        Me.Name = "frmGruppenbuchungen"
        Me.Text = "Gruppenbuchungen"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHead, 0)
        Me.Controls.SetChildIndex(Me.dgGroups, 0)
        Me.Controls.SetChildIndex(Me.tlpEdit, 0)
        Me.Controls.SetChildIndex(Me.dgMitarbeiter, 0)
        Me.tsHead.ResumeLayout(False)
        Me.tsHead.PerformLayout()
        CType(Me.dgGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpEdit.ResumeLayout(False)
        Me.tlpEdit.PerformLayout()
        CType(Me.nudWert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMitarbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHead As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblFirmaID As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgGroups As System.Windows.Forms.DataGridView
    Friend WithEvents cTagesdatum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cGrund As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cWert As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cKommentar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cUserCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tlpEdit As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblTagesdatum As System.Windows.Forms.Label
    Friend WithEvents dtpTagesdatum As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblGrund As System.Windows.Forms.Label
    Friend WithEvents cbGrund As System.Windows.Forms.ComboBox
    Friend WithEvents lblWert As System.Windows.Forms.Label
    Friend WithEvents nudWert As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblKommentar As System.Windows.Forms.Label
    Friend WithEvents txtKommentar As System.Windows.Forms.TextBox
    Friend WithEvents dgMitarbeiter As System.Windows.Forms.DataGridView
    Friend WithEvents cChecked As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cNachname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cVorname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cFunktion As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
