<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAdminPanel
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
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdNewCompany = New System.Windows.Forms.ToolStripButton()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tcAdmin = New System.Windows.Forms.TabControl()
        Me.tBetriebe = New System.Windows.Forms.TabPage()
        Me.dgFirmen = New System.Windows.Forms.DataGridView()
        Me.pnlDetails = New System.Windows.Forms.Panel()
        Me.tlpDetails = New System.Windows.Forms.TableLayoutPanel()
        Me.lblStatistic = New System.Windows.Forms.Label()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbEdition = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbContractType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dtpInstallDate = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtpDemoEndDate = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dtpInvoiceStart = New System.Windows.Forms.DateTimePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtpInvoiceEnd = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtWaWi = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ckiCal = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ckPlannerDisplay = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ckGantner = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ckInstantMessenger = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ckLocked = New System.Windows.Forms.CheckBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.tAdmins = New System.Windows.Forms.TabPage()
        Me.dgAdmins = New System.Windows.Forms.DataGridView()
        Me.pnlAdminEdit = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblAdminId = New System.Windows.Forms.Label()
        Me.nudAdminId = New System.Windows.Forms.NumericUpDown()
        Me.lblAdminFirma = New System.Windows.Forms.Label()
        Me.nudAdminFirma = New System.Windows.Forms.NumericUpDown()
        Me.cmdAddAdmin = New System.Windows.Forms.Button()
        Me.cmdDelAdmin = New System.Windows.Forms.Button()
        Me.tLogins = New System.Windows.Forms.TabPage()
        Me.dgLoginLog = New System.Windows.Forms.DataGridView()
        Me.tGruppen = New System.Windows.Forms.TabPage()
        Me.dgGruppen = New System.Windows.Forms.DataGridView()
        Me.tsHeader.SuspendLayout()
        Me.tcAdmin.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdNewCompany, Me.tscmdRefresh})
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.TabIndex = 1
        '
        'tscmdNewCompany
        '
        Me.tscmdNewCompany.Image = My.Resources.ApoM_Icons.list_add
        Me.tscmdNewCompany.Name = "tscmdNewCompany"
        Me.tscmdNewCompany.Text = "&Neuer Betrieb"
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Text = "&Aktualisieren"
        '
        'tcAdmin
        '
        Me.tcAdmin.Controls.Add(Me.tBetriebe)
        Me.tcAdmin.Controls.Add(Me.tAdmins)
        Me.tcAdmin.Controls.Add(Me.tLogins)
        Me.tcAdmin.Controls.Add(Me.tGruppen)
        Me.tcAdmin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcAdmin.Name = "tcAdmin"
        Me.tcAdmin.SelectedIndex = 0
        Me.tcAdmin.TabIndex = 0
        '
        'tBetriebe
        '
        Me.tBetriebe.Controls.Add(Me.dgFirmen)
        Me.tBetriebe.Controls.Add(Me.pnlDetails)
        Me.tBetriebe.Name = "tBetriebe"
        Me.tBetriebe.Text = "Betriebe"
        Me.tBetriebe.UseVisualStyleBackColor = True
        '
        'dgFirmen
        '
        Me.dgFirmen.AllowUserToAddRows = False
        Me.dgFirmen.AllowUserToDeleteRows = False
        Me.dgFirmen.BackgroundColor = System.Drawing.Color.White
        Me.dgFirmen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgFirmen.MultiSelect = False
        Me.dgFirmen.Name = "dgFirmen"
        Me.dgFirmen.ReadOnly = True
        Me.dgFirmen.RowHeadersVisible = False
        Me.dgFirmen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgFirmen.TabIndex = 0
        '
        'pnlDetails
        '
        Me.pnlDetails.Controls.Add(Me.lblStatistic)
        Me.pnlDetails.Controls.Add(Me.tlpDetails)
        Me.pnlDetails.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlDetails.Name = "pnlDetails"
        Me.pnlDetails.Padding = New System.Windows.Forms.Padding(6)
        Me.pnlDetails.Size = New System.Drawing.Size(360, 500)
        Me.pnlDetails.TabIndex = 1
        '
        'lblStatistic
        '
        Me.lblStatistic.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatistic.Name = "lblStatistic"
        Me.lblStatistic.Size = New System.Drawing.Size(348, 60)
        '
        'tlpDetails
        '
        Me.tlpDetails.AutoSize = True
        Me.tlpDetails.ColumnCount = 2
        Me.tlpDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.tlpDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpDetails.Controls.Add(Me.lblCompany, 0, 0)
        Me.tlpDetails.SetColumnSpan(Me.lblCompany, 2)
        Me.tlpDetails.Controls.Add(Me.Label1, 0, 1)
        Me.tlpDetails.Controls.Add(Me.cbEdition, 1, 1)
        Me.tlpDetails.Controls.Add(Me.Label2, 0, 2)
        Me.tlpDetails.Controls.Add(Me.cbContractType, 1, 2)
        Me.tlpDetails.Controls.Add(Me.Label3, 0, 3)
        Me.tlpDetails.Controls.Add(Me.dtpInstallDate, 1, 3)
        Me.tlpDetails.Controls.Add(Me.Label4, 0, 4)
        Me.tlpDetails.Controls.Add(Me.dtpDemoEndDate, 1, 4)
        Me.tlpDetails.Controls.Add(Me.Label5, 0, 5)
        Me.tlpDetails.Controls.Add(Me.dtpInvoiceStart, 1, 5)
        Me.tlpDetails.Controls.Add(Me.Label6, 0, 6)
        Me.tlpDetails.Controls.Add(Me.dtpInvoiceEnd, 1, 6)
        Me.tlpDetails.Controls.Add(Me.Label7, 0, 7)
        Me.tlpDetails.Controls.Add(Me.txtWaWi, 1, 7)
        Me.tlpDetails.Controls.Add(Me.Label8, 0, 8)
        Me.tlpDetails.Controls.Add(Me.txtComment, 1, 8)
        Me.tlpDetails.Controls.Add(Me.Label9, 0, 9)
        Me.tlpDetails.Controls.Add(Me.ckiCal, 1, 9)
        Me.tlpDetails.Controls.Add(Me.Label10, 0, 10)
        Me.tlpDetails.Controls.Add(Me.ckPlannerDisplay, 1, 10)
        Me.tlpDetails.Controls.Add(Me.Label11, 0, 11)
        Me.tlpDetails.Controls.Add(Me.ckGantner, 1, 11)
        Me.tlpDetails.Controls.Add(Me.Label12, 0, 12)
        Me.tlpDetails.Controls.Add(Me.ckInstantMessenger, 1, 12)
        Me.tlpDetails.Controls.Add(Me.Label13, 0, 13)
        Me.tlpDetails.Controls.Add(Me.ckLocked, 1, 13)
        Me.tlpDetails.Controls.Add(Me.cmdSave, 1, 14)
        Me.tlpDetails.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpDetails.Name = "tlpDetails"
        Me.tlpDetails.RowCount = 15
        Me.tlpDetails.TabIndex = 0
        '
        'lblCompany
        '
        Me.lblCompany.AutoSize = True
        Me.lblCompany.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompany.Name = "lblCompany"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Edition"
        '
        'cbEdition
        '
        Me.cbEdition.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbEdition.Name = "cbEdition"
        Me.cbEdition.TabIndex = 1
        Me.cbEdition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Vertragsart"
        '
        'cbContractType
        '
        Me.cbContractType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbContractType.Name = "cbContractType"
        Me.cbContractType.TabIndex = 2
        Me.cbContractType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Installiert am"
        '
        'dtpInstallDate
        '
        Me.dtpInstallDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpInstallDate.Name = "dtpInstallDate"
        Me.dtpInstallDate.TabIndex = 3
        Me.dtpInstallDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpInstallDate.ShowCheckBox = True
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Demo bis"
        '
        'dtpDemoEndDate
        '
        Me.dtpDemoEndDate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpDemoEndDate.Name = "dtpDemoEndDate"
        Me.dtpDemoEndDate.TabIndex = 4
        Me.dtpDemoEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpDemoEndDate.ShowCheckBox = True
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Rechnung ab"
        '
        'dtpInvoiceStart
        '
        Me.dtpInvoiceStart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpInvoiceStart.Name = "dtpInvoiceStart"
        Me.dtpInvoiceStart.TabIndex = 5
        Me.dtpInvoiceStart.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpInvoiceStart.ShowCheckBox = True
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Rechnung bis"
        '
        'dtpInvoiceEnd
        '
        Me.dtpInvoiceEnd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpInvoiceEnd.Name = "dtpInvoiceEnd"
        Me.dtpInvoiceEnd.TabIndex = 6
        Me.dtpInvoiceEnd.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpInvoiceEnd.ShowCheckBox = True
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Warenwirtschaft"
        '
        'txtWaWi
        '
        Me.txtWaWi.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWaWi.Name = "txtWaWi"
        Me.txtWaWi.TabIndex = 7
        Me.txtWaWi.MaxLength = 50
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Kommentar"
        '
        'txtComment
        '
        Me.txtComment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtComment.Name = "txtComment"
        Me.txtComment.TabIndex = 8
        Me.txtComment.Multiline = True
        Me.txtComment.Height = 60
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label9.AutoSize = True
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Module"
        '
        'ckiCal
        '
        Me.ckiCal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ckiCal.Name = "ckiCal"
        Me.ckiCal.TabIndex = 9
        Me.ckiCal.Text = "Kalender-Abo (iCal)"
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label10.AutoSize = True
        Me.Label10.Name = "Label10"
        Me.Label10.Text = ""
        '
        'ckPlannerDisplay
        '
        Me.ckPlannerDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ckPlannerDisplay.Name = "ckPlannerDisplay"
        Me.ckPlannerDisplay.TabIndex = 10
        Me.ckPlannerDisplay.Text = "Dienstplan-Anzeige"
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label11.AutoSize = True
        Me.Label11.Name = "Label11"
        Me.Label11.Text = ""
        '
        'ckGantner
        '
        Me.ckGantner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ckGantner.Name = "ckGantner"
        Me.ckGantner.TabIndex = 11
        Me.ckGantner.Text = "Gantner-Schnittstelle"
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label12.AutoSize = True
        Me.Label12.Name = "Label12"
        Me.Label12.Text = ""
        '
        'ckInstantMessenger
        '
        Me.ckInstantMessenger.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ckInstantMessenger.Name = "ckInstantMessenger"
        Me.ckInstantMessenger.TabIndex = 12
        Me.ckInstantMessenger.Text = "Instant Messenger"
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label13.AutoSize = True
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Sperre"
        '
        'ckLocked
        '
        Me.ckLocked.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ckLocked.Name = "ckLocked"
        Me.ckLocked.TabIndex = 13
        Me.ckLocked.Text = "Betrieb gesperrt"
        '
        'cmdSave
        '
        Me.cmdSave.Image = My.Resources.ApoM_Icons.document_save
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(130, 36)
        Me.cmdSave.TabIndex = 14
        Me.cmdSave.Text = "&Speichern"
        Me.cmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'tAdmins
        '
        Me.tAdmins.Controls.Add(Me.dgAdmins)
        Me.tAdmins.Controls.Add(Me.pnlAdminEdit)
        Me.tAdmins.Name = "tAdmins"
        Me.tAdmins.Text = "Administratoren"
        Me.tAdmins.UseVisualStyleBackColor = True
        '
        'dgAdmins
        '
        Me.dgAdmins.AllowUserToAddRows = False
        Me.dgAdmins.AllowUserToDeleteRows = False
        Me.dgAdmins.BackgroundColor = System.Drawing.Color.White
        Me.dgAdmins.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAdmins.MultiSelect = False
        Me.dgAdmins.Name = "dgAdmins"
        Me.dgAdmins.ReadOnly = True
        Me.dgAdmins.RowHeadersVisible = False
        Me.dgAdmins.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgAdmins.TabIndex = 0
        '
        'pnlAdminEdit
        '
        Me.pnlAdminEdit.AutoSize = True
        Me.pnlAdminEdit.Controls.Add(Me.lblAdminId)
        Me.pnlAdminEdit.Controls.Add(Me.nudAdminId)
        Me.pnlAdminEdit.Controls.Add(Me.lblAdminFirma)
        Me.pnlAdminEdit.Controls.Add(Me.nudAdminFirma)
        Me.pnlAdminEdit.Controls.Add(Me.cmdAddAdmin)
        Me.pnlAdminEdit.Controls.Add(Me.cmdDelAdmin)
        Me.pnlAdminEdit.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlAdminEdit.Name = "pnlAdminEdit"
        Me.pnlAdminEdit.TabIndex = 1
        '
        'lblAdminId
        '
        Me.lblAdminId.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAdminId.AutoSize = True
        Me.lblAdminId.Name = "lblAdminId"
        Me.lblAdminId.Text = "Mitarbeiter-Nr"
        '
        'lblAdminFirma
        '
        Me.lblAdminFirma.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAdminFirma.AutoSize = True
        Me.lblAdminFirma.Name = "lblAdminFirma"
        Me.lblAdminFirma.Text = "Betriebs-Nr"
        '
        'nudAdminId
        '
        Me.nudAdminId.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudAdminId.Name = "nudAdminId"
        Me.nudAdminId.Size = New System.Drawing.Size(90, 22)
        '
        'nudAdminFirma
        '
        Me.nudAdminFirma.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudAdminFirma.Name = "nudAdminFirma"
        Me.nudAdminFirma.Size = New System.Drawing.Size(90, 22)
        '
        'cmdAddAdmin
        '
        Me.cmdAddAdmin.AutoSize = True
        Me.cmdAddAdmin.Image = My.Resources.ApoM_Icons.list_add
        Me.cmdAddAdmin.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddAdmin.Name = "cmdAddAdmin"
        Me.cmdAddAdmin.Text = "Als &Administrator eintragen"
        Me.cmdAddAdmin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdAddAdmin.UseVisualStyleBackColor = True
        '
        'cmdDelAdmin
        '
        Me.cmdDelAdmin.AutoSize = True
        Me.cmdDelAdmin.Image = My.Resources.ApoM_Icons.edit_delete
        Me.cmdDelAdmin.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDelAdmin.Name = "cmdDelAdmin"
        Me.cmdDelAdmin.Text = "Administrator &entfernen"
        Me.cmdDelAdmin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdDelAdmin.UseVisualStyleBackColor = True
        '
        'tLogins
        '
        Me.tLogins.Controls.Add(Me.dgLoginLog)
        Me.tLogins.Name = "tLogins"
        Me.tLogins.Text = "Letzte Anmeldungen"
        Me.tLogins.UseVisualStyleBackColor = True
        '
        'dgLoginLog
        '
        Me.dgLoginLog.AllowUserToAddRows = False
        Me.dgLoginLog.AllowUserToDeleteRows = False
        Me.dgLoginLog.BackgroundColor = System.Drawing.Color.White
        Me.dgLoginLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgLoginLog.MultiSelect = False
        Me.dgLoginLog.Name = "dgLoginLog"
        Me.dgLoginLog.ReadOnly = True
        Me.dgLoginLog.RowHeadersVisible = False
        Me.dgLoginLog.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgLoginLog.TabIndex = 0
        '
        'tGruppen
        '
        Me.tGruppen.Controls.Add(Me.dgGruppen)
        Me.tGruppen.Name = "tGruppen"
        Me.tGruppen.Text = "Firmengruppen"
        Me.tGruppen.UseVisualStyleBackColor = True
        '
        'dgGruppen
        '
        Me.dgGruppen.AllowUserToAddRows = False
        Me.dgGruppen.AllowUserToDeleteRows = False
        Me.dgGruppen.BackgroundColor = System.Drawing.Color.White
        Me.dgGruppen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgGruppen.MultiSelect = False
        Me.dgGruppen.Name = "dgGruppen"
        Me.dgGruppen.ReadOnly = True
        Me.dgGruppen.RowHeadersVisible = False
        Me.dgGruppen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgGruppen.TabIndex = 0
        '
        'frmAdminPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 640)
        Me.Controls.Add(Me.tcAdmin)
        Me.Controls.Add(Me.tsHeader)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Sizeable
        Me.Image = My.Resources.ApoM_Icons.emblem_system
        Me.Name = "frmAdminPanel"
        Me.Text = "Admin-Konfiguration"
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.tcAdmin, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.tcAdmin.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdNewCompany As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tcAdmin As System.Windows.Forms.TabControl
    Friend WithEvents tBetriebe As System.Windows.Forms.TabPage
    Friend WithEvents dgFirmen As System.Windows.Forms.DataGridView
    Friend WithEvents pnlDetails As System.Windows.Forms.Panel
    Friend WithEvents tlpDetails As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblStatistic As System.Windows.Forms.Label
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbEdition As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbContractType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpInstallDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpDemoEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpInvoiceStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dtpInvoiceEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtWaWi As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtComment As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ckiCal As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ckPlannerDisplay As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ckGantner As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ckInstantMessenger As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ckLocked As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents tAdmins As System.Windows.Forms.TabPage
    Friend WithEvents dgAdmins As System.Windows.Forms.DataGridView
    Friend WithEvents pnlAdminEdit As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblAdminId As System.Windows.Forms.Label
    Friend WithEvents nudAdminId As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblAdminFirma As System.Windows.Forms.Label
    Friend WithEvents nudAdminFirma As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdAddAdmin As System.Windows.Forms.Button
    Friend WithEvents cmdDelAdmin As System.Windows.Forms.Button
    Friend WithEvents tLogins As System.Windows.Forms.TabPage
    Friend WithEvents dgLoginLog As System.Windows.Forms.DataGridView
    Friend WithEvents tGruppen As System.Windows.Forms.TabPage
    Friend WithEvents dgGruppen As System.Windows.Forms.DataGridView
End Class
