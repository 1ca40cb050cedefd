Partial Class frmMitarbeiter
    Inherits ATFormEx

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMitarbeiter))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ccbFunctionFilter = New Chronos.CheckedComboBox()
        Me.lblFunctionFilter = New System.Windows.Forms.Label()
        Me.lblDepartmentsFilter = New System.Windows.Forms.Label()
        Me.ccbDepartmentsFilter = New Chronos.CheckedComboBox()
        Me.tsVerwalten = New System.Windows.Forms.ToolStrip()
        Me.tslblName = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdTurnus = New System.Windows.Forms.ToolStripSplitButton()
        Me.tscmdTurnusliste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdAnwesenheit = New System.Windows.Forms.ToolStripButton()
        Me.tscmdAbwesenheit = New System.Windows.Forms.ToolStripSplitButton()
        Me.tscmdKonten = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdVacDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdZADetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdTerminal = New System.Windows.Forms.ToolStripSplitButton()
        Me.tscmdTerminalEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdMassenerfassung = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdMonatszettel = New System.Windows.Forms.ToolStripSplitButton()
        Me.tscmdPrintReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdDebugVac2 = New System.Windows.Forms.ToolStripButton()
        Me.tsMitarbeiter = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.miExport = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miExportCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.miExportGat = New System.Windows.Forms.ToolStripMenuItem()
        Me.miExportDor = New System.Windows.Forms.ToolStripMenuItem()
        Me.miImport = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miImportFromSolvodex = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.tsckArchiv = New System.Windows.Forms.ToolStripButton()
        Me.tscmdArchiv_Restore = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tscmdEdit = New System.Windows.Forms.ToolStripButton()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdNew = New System.Windows.Forms.ToolStripSplitButton()
        Me.tscmdNewCopyThis = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdNewCopyFrom = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgMembersList = New Chronos.DataGridViewX()
        Me.cFarbe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTitel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cNachname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVorname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cAbteilung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFunktion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTaetigkeit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEintritt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cAustritt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLastLoginDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cIsLockedOut = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cmDatagrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.miMAInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.miTurnus = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miAnwesenheit = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAbwesenheit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdZeitterminal = New System.Windows.Forms.ToolStripMenuItem()
        Me.miMonatszettel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ssFooter = New System.Windows.Forms.StatusStrip()
        Me.sslblRowCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblInfoEdit = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblInfoTurnus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblInfoTurAbw = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblInfoAbwesenheit = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblInfoMonatszettel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ttInfo = New System.Windows.Forms.ToolTip(Me.components)
        Me.tlpHeader = New System.Windows.Forms.TableLayoutPanel()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tsFilterActive = New System.Windows.Forms.ToolStrip()
        Me.tslblFilterActive = New System.Windows.Forms.ToolStripLabel()
        Me.filterSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdDeleteFilter = New System.Windows.Forms.ToolStripButton()
        Me.tsVerwalten.SuspendLayout()
        Me.tsMitarbeiter.SuspendLayout()
        CType(Me.dgMembersList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmDatagrid.SuspendLayout()
        Me.ssFooter.SuspendLayout()
        Me.tlpHeader.SuspendLayout()
        Me.tsFilterActive.SuspendLayout()
        Me.SuspendLayout()
        '
        'ccbFunctionFilter
        '
        Me.ccbFunctionFilter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ccbFunctionFilter.CheckOnClick = True
        Me.ccbFunctionFilter.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.ccbFunctionFilter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ccbFunctionFilter.DropDownHeight = 1
        Me.ccbFunctionFilter.FilterColumnName = Nothing
        Me.ccbFunctionFilter.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ccbFunctionFilter.FormattingEnabled = True
        Me.ccbFunctionFilter.IntegralHeight = False
        Me.ccbFunctionFilter.Location = New System.Drawing.Point(327, 3)
        Me.ccbFunctionFilter.Name = "ccbFunctionFilter"
        Me.ccbFunctionFilter.Size = New System.Drawing.Size(160, 23)
        Me.ccbFunctionFilter.TabIndex = 92
        Me.ccbFunctionFilter.ValueSeparator = ", "
        '
        'lblFunctionFilter
        '
        Me.lblFunctionFilter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFunctionFilter.AutoSize = True
        Me.lblFunctionFilter.Location = New System.Drawing.Point(220, 7)
        Me.lblFunctionFilter.Name = "lblFunctionFilter"
        Me.lblFunctionFilter.Size = New System.Drawing.Size(101, 14)
        Me.lblFunctionFilter.TabIndex = 91
        Me.lblFunctionFilter.Text = "Funktion filtern"
        '
        'lblDepartmentsFilter
        '
        Me.lblDepartmentsFilter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDepartmentsFilter.AutoSize = True
        Me.lblDepartmentsFilter.Location = New System.Drawing.Point(493, 7)
        Me.lblDepartmentsFilter.Name = "lblDepartmentsFilter"
        Me.lblDepartmentsFilter.Size = New System.Drawing.Size(106, 14)
        Me.lblDepartmentsFilter.TabIndex = 90
        Me.lblDepartmentsFilter.Text = "Abteilung filtern"
        '
        'ccbDepartmentsFilter
        '
        Me.ccbDepartmentsFilter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ccbDepartmentsFilter.CheckOnClick = True
        Me.ccbDepartmentsFilter.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.ccbDepartmentsFilter.DisplayMember = "Name"
        Me.ccbDepartmentsFilter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ccbDepartmentsFilter.DropDownHeight = 1
        Me.ccbDepartmentsFilter.FilterColumnName = Nothing
        Me.ccbDepartmentsFilter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ccbDepartmentsFilter.FormattingEnabled = True
        Me.ccbDepartmentsFilter.IntegralHeight = False
        Me.ccbDepartmentsFilter.Location = New System.Drawing.Point(605, 3)
        Me.ccbDepartmentsFilter.MaxDropDownItems = 5
        Me.ccbDepartmentsFilter.Name = "ccbDepartmentsFilter"
        Me.ccbDepartmentsFilter.Size = New System.Drawing.Size(160, 23)
        Me.ccbDepartmentsFilter.TabIndex = 89
        Me.ccbDepartmentsFilter.ValueSeparator = ", "
        '
        'tsVerwalten
        '
        Me.tsVerwalten.AutoSize = False
        Me.tsVerwalten.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.tsVerwalten.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsVerwalten.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblName, Me.tscmdTurnus, Me.ToolStripSeparator1, Me.tscmdAnwesenheit, Me.tscmdAbwesenheit, Me.ToolStripSeparator2, Me.tscmdTerminal, Me.tscmdMonatszettel, Me.tscmdDebugVac2})
        Me.tsVerwalten.Location = New System.Drawing.Point(3, 98)
        Me.tsVerwalten.Name = "tsVerwalten"
        Me.tsVerwalten.Size = New System.Drawing.Size(1116, 30)
        Me.tsVerwalten.TabIndex = 86
        Me.tsVerwalten.Text = "MAVerwalten"
        '
        'tslblName
        '
        Me.tslblName.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblName.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblName.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tslblName.Name = "tslblName"
        Me.tslblName.Size = New System.Drawing.Size(123, 27)
        Me.tslblName.Text = "Wird geladen..."
        Me.tslblName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdTurnus
        '
        Me.tscmdTurnus.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdTurnusliste})
        Me.tscmdTurnus.Image = My.Resources.ApoM_Icons.software_update_available
        Me.tscmdTurnus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdTurnus.Name = "tscmdTurnus"
        Me.tscmdTurnus.Size = New System.Drawing.Size(81, 27)
        Me.tscmdTurnus.Text = "Turnus"
        '
        'tscmdTurnusliste
        '
        Me.tscmdTurnusliste.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.tscmdTurnusliste.Name = "tscmdTurnusliste"
        Me.tscmdTurnusliste.Size = New System.Drawing.Size(142, 22)
        Me.tscmdTurnusliste.Text = "Turnusliste"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 30)
        '
        'tscmdAnwesenheit
        '
        Me.tscmdAnwesenheit.Image = CType(resources.GetObject("tscmdAnwesenheit.Image"), System.Drawing.Image)
        Me.tscmdAnwesenheit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdAnwesenheit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdAnwesenheit.Name = "tscmdAnwesenheit"
        Me.tscmdAnwesenheit.Size = New System.Drawing.Size(119, 27)
        Me.tscmdAnwesenheit.Text = "Abweichungen"
        Me.tscmdAnwesenheit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tscmdAnwesenheit.ToolTipText = "Abweichende Anwesenheit"
        '
        'tscmdAbwesenheit
        '
        Me.tscmdAbwesenheit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdKonten, Me.tscmdVacDetails, Me.tscmdZADetails})
        Me.tscmdAbwesenheit.Image = My.Resources.Resources.red_glossy_dot
        Me.tscmdAbwesenheit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdAbwesenheit.Name = "tscmdAbwesenheit"
        Me.tscmdAbwesenheit.Size = New System.Drawing.Size(137, 27)
        Me.tscmdAbwesenheit.Text = "Abwesenheiten"
        '
        'tscmdKonten
        '
        Me.tscmdKonten.Image = My.Resources.ApoM_Icons.preferences_system_windows
        Me.tscmdKonten.Name = "tscmdKonten"
        Me.tscmdKonten.Size = New System.Drawing.Size(246, 22)
        Me.tscmdKonten.Text = "Abwesenheitskonten"
        '
        'tscmdVacDetails
        '
        Me.tscmdVacDetails.Image = My.Resources.ApoM_Icons.preferences_system_windows
        Me.tscmdVacDetails.Name = "tscmdVacDetails"
        Me.tscmdVacDetails.Size = New System.Drawing.Size(246, 22)
        Me.tscmdVacDetails.Text = "Url. - Jahresübersicht"
        '
        'tscmdZADetails
        '
        Me.tscmdZADetails.Image = My.Resources.ApoM_Icons.preferences_system_windows
        Me.tscmdZADetails.Name = "tscmdZADetails"
        Me.tscmdZADetails.Size = New System.Drawing.Size(246, 22)
        Me.tscmdZADetails.Text = "Zeitsaldo vorausberechnen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 30)
        '
        'tscmdTerminal
        '
        Me.tscmdTerminal.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdTerminalEdit, Me.tscmdMassenerfassung})
        Me.tscmdTerminal.Image = My.Resources.Resources.Apps_clock
        Me.tscmdTerminal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdTerminal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdTerminal.Name = "tscmdTerminal"
        Me.tscmdTerminal.Size = New System.Drawing.Size(114, 27)
        Me.tscmdTerminal.Text = "Zeitterminal"
        Me.tscmdTerminal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdTerminalEdit
        '
        Me.tscmdTerminalEdit.Image = My.Resources.ApoM_Icons.appointment_new
        Me.tscmdTerminalEdit.Name = "tscmdTerminalEdit"
        Me.tscmdTerminalEdit.Size = New System.Drawing.Size(185, 22)
        Me.tscmdTerminalEdit.Text = "&Zeiten verwalten"
        '
        'tscmdMassenerfassung
        '
        Me.tscmdMassenerfassung.Image = My.Resources.ApoM_Icons.appointments_new
        Me.tscmdMassenerfassung.Name = "tscmdMassenerfassung"
        Me.tscmdMassenerfassung.Size = New System.Drawing.Size(185, 22)
        Me.tscmdMassenerfassung.Text = "Massenerfassung"
        '
        'tscmdMonatszettel
        '
        Me.tscmdMonatszettel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdPrintReports})
        Me.tscmdMonatszettel.Image = My.Resources.ApoM_Icons.edit_paste
        Me.tscmdMonatszettel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdMonatszettel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdMonatszettel.Name = "tscmdMonatszettel"
        Me.tscmdMonatszettel.Size = New System.Drawing.Size(121, 27)
        Me.tscmdMonatszettel.Text = "Monatszettel"
        Me.tscmdMonatszettel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdPrintReports
        '
        Me.tscmdPrintReports.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrintReports.Name = "tscmdPrintReports"
        Me.tscmdPrintReports.Size = New System.Drawing.Size(165, 22)
        Me.tscmdPrintReports.Text = "&Druckmanager"
        '
        'tscmdDebugVac2
        '
        Me.tscmdDebugVac2.Image = My.Resources.ApoM_Icons.applications_system
        Me.tscmdDebugVac2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDebugVac2.Name = "tscmdDebugVac2"
        Me.tscmdDebugVac2.Size = New System.Drawing.Size(70, 27)
        Me.tscmdDebugVac2.Text = "DEBUG"
        '
        'tsMitarbeiter
        '
        Me.tsMitarbeiter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsMitarbeiter.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMitarbeiter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.miExport, Me.miImport, Me.ToolStripSeparator3, Me.tscmdPrint, Me.tsckArchiv, Me.tscmdArchiv_Restore, Me.ToolStripSeparator4, Me.tscmdLoeschen, Me.tscmdEdit, Me.tslblFirmaID, Me.tscmdNew})
        Me.tsMitarbeiter.Location = New System.Drawing.Point(3, 30)
        Me.tsMitarbeiter.Name = "tsMitarbeiter"
        Me.tsMitarbeiter.Size = New System.Drawing.Size(1116, 39)
        Me.tsMitarbeiter.TabIndex = 84
        Me.tsMitarbeiter.Text = "ToolStrip1"
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Size = New System.Drawing.Size(36, 36)
        Me.tscmdRefresh.Text = "&Aktualisieren"
        Me.tscmdRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miExport
        '
        Me.miExport.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.miExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miExportCSV, Me.miExportGat, Me.miExportDor})
        Me.miExport.Image = My.Resources.ApoM_Icons.format_indent_more
        Me.miExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.miExport.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.miExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miExport.Name = "miExport"
        Me.miExport.Size = New System.Drawing.Size(93, 36)
        Me.miExport.Text = "&Export"
        Me.miExport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miExportCSV
        '
        Me.miExportCSV.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.miExportCSV.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.miExportCSV.Name = "miExportCSV"
        Me.miExportCSV.Size = New System.Drawing.Size(254, 38)
        Me.miExportCSV.Text = "zu CSV"
        '
        'miExportGat
        '
        Me.miExportGat.Image = My.Resources.Resources.Gat_32x32
        Me.miExportGat.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.miExportGat.Name = "miExportGat"
        Me.miExportGat.Size = New System.Drawing.Size(254, 38)
        Me.miExportGat.Text = "zu Gantner-Terminal(s)"
        '
        'miExportDor
        '
        Me.miExportDor.Image = My.Resources.ApoM_Icons.format_indent_more
        Me.miExportDor.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.miExportDor.Name = "miExportDor"
        Me.miExportDor.Size = New System.Drawing.Size(254, 38)
        Me.miExportDor.Text = "zu Dormakaba-Terminal(s)"
        '
        'miImport
        '
        Me.miImport.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.miImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miImportFromSolvodex})
        Me.miImport.Image = My.Resources.ApoM_Icons.format_indent_less
        Me.miImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.miImport.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.miImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miImport.Name = "miImport"
        Me.miImport.Size = New System.Drawing.Size(94, 36)
        Me.miImport.Text = "&Import"
        Me.miImport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miImportFromSolvodex
        '
        Me.miImportFromSolvodex.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.miImportFromSolvodex.Name = "miImportFromSolvodex"
        Me.miImportFromSolvodex.Size = New System.Drawing.Size(228, 22)
        Me.miImportFromSolvodex.Text = "von Dalvifen Network"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdPrint
        '
        Me.tscmdPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdPrint.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Size = New System.Drawing.Size(36, 36)
        Me.tscmdPrint.Text = "&Drucken"
        Me.tscmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tsckArchiv
        '
        Me.tsckArchiv.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsckArchiv.CheckOnClick = True
        Me.tsckArchiv.Image = My.Resources.Resources.CheckedFalse
        Me.tsckArchiv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsckArchiv.Name = "tsckArchiv"
        Me.tsckArchiv.Size = New System.Drawing.Size(126, 36)
        Me.tsckArchiv.Text = "Archiv anzeigen"
        '
        'tscmdArchiv_Restore
        '
        Me.tscmdArchiv_Restore.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdArchiv_Restore.Image = My.Resources.ApoM_Icons.document_open
        Me.tscmdArchiv_Restore.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdArchiv_Restore.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdArchiv_Restore.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdArchiv_Restore.Name = "tscmdArchiv_Restore"
        Me.tscmdArchiv_Restore.Size = New System.Drawing.Size(112, 36)
        Me.tscmdArchiv_Restore.Text = "&Archivieren"
        Me.tscmdArchiv_Restore.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 39)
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
        'tscmdEdit
        '
        Me.tscmdEdit.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdEdit.Image = My.Resources.ApoM_Icons.edit
        Me.tscmdEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdEdit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdEdit.Name = "tscmdEdit"
        Me.tscmdEdit.Size = New System.Drawing.Size(84, 36)
        Me.tscmdEdit.Text = "&Bearb."
        Me.tscmdEdit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        Me.tslblFirmaID.Size = New System.Drawing.Size(48, 36)
        Me.tslblFirmaID.Text = "BNr"
        '
        'tscmdNew
        '
        Me.tscmdNew.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdNewCopyThis, Me.tscmdNewCopyFrom})
        Me.tscmdNew.Image = My.Resources.ApoM_Icons.list_add
        Me.tscmdNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdNew.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdNew.Name = "tscmdNew"
        Me.tscmdNew.Size = New System.Drawing.Size(80, 36)
        Me.tscmdNew.Text = "&Neu"
        Me.tscmdNew.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdNewCopyThis
        '
        Me.tscmdNewCopyThis.Image = My.Resources.ApoM_Icons.edit_copy
        Me.tscmdNewCopyThis.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdNewCopyThis.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdNewCopyThis.Name = "tscmdNewCopyThis"
        Me.tscmdNewCopyThis.Size = New System.Drawing.Size(370, 38)
        Me.tscmdNewCopyThis.Text = "&Kopie von aktuellem Mitarbeiter erstellen"
        Me.tscmdNewCopyThis.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdNewCopyFrom
        '
        Me.tscmdNewCopyFrom.Image = My.Resources.ApoM_Icons.system_users
        Me.tscmdNewCopyFrom.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdNewCopyFrom.Name = "tscmdNewCopyFrom"
        Me.tscmdNewCopyFrom.Size = New System.Drawing.Size(370, 38)
        Me.tscmdNewCopyFrom.Text = "K&opie von anderen Mitarbeiter(n) erstellen..."
        '
        'dgMembersList
        '
        Me.dgMembersList.AllowUserToAddRows = False
        Me.dgMembersList.AllowUserToDeleteRows = False
        Me.dgMembersList.AllowUserToResizeRows = False
        Me.dgMembersList.BackgroundColor = System.Drawing.Color.White
        Me.dgMembersList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgMembersList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cFarbe, Me.cTitel, Me.cNachname, Me.cVorname, Me.cAbteilung, Me.cFunktion, Me.cTaetigkeit, Me.cEintritt, Me.cAustritt, Me.cLastLoginDate, Me.cIsLockedOut})
        Me.dgMembersList.ContextMenuStrip = Me.cmDatagrid
        Me.dgMembersList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMembersList.HighlightColor = System.Drawing.Color.Empty
        Me.dgMembersList.HighlightIgnoreCols = New Integer(-1) {}
        Me.dgMembersList.HighlightMode = Chronos.DataGridViewX.HighlightModes.FullRow
        Me.dgMembersList.HighlightOnMouseOver = True
        Me.dgMembersList.Location = New System.Drawing.Point(3, 153)
        Me.dgMembersList.Margin = New System.Windows.Forms.Padding(0)
        Me.dgMembersList.MultiSelect = False
        Me.dgMembersList.Name = "dgMembersList"
        Me.dgMembersList.ReadOnly = True
        Me.dgMembersList.RowHeadersVisible = False
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.dgMembersList.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMembersList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMembersList.Size = New System.Drawing.Size(1116, 421)
        Me.dgMembersList.TabIndex = 79
        '
        'cFarbe
        '
        Me.cFarbe.HeaderText = ""
        Me.cFarbe.Name = "cFarbe"
        Me.cFarbe.ReadOnly = True
        '
        'cTitel
        '
        Me.cTitel.DataPropertyName = "Titel"
        Me.cTitel.HeaderText = "Titel"
        Me.cTitel.Name = "cTitel"
        Me.cTitel.ReadOnly = True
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
        Me.cVorname.MinimumWidth = 40
        Me.cVorname.Name = "cVorname"
        Me.cVorname.ReadOnly = True
        Me.cVorname.Width = 311
        '
        'cAbteilung
        '
        Me.cAbteilung.DataPropertyName = "AbteilungName"
        Me.cAbteilung.HeaderText = "Abteilung"
        Me.cAbteilung.Name = "cAbteilung"
        Me.cAbteilung.ReadOnly = True
        Me.cAbteilung.Visible = False
        '
        'cFunktion
        '
        Me.cFunktion.DataPropertyName = "FunktionName"
        Me.cFunktion.HeaderText = "Funktion"
        Me.cFunktion.Name = "cFunktion"
        Me.cFunktion.ReadOnly = True
        '
        'cTaetigkeit
        '
        Me.cTaetigkeit.DataPropertyName = "AutoTaetigkeitName"
        Me.cTaetigkeit.HeaderText = "Autom. Tätigkeit"
        Me.cTaetigkeit.Name = "cTaetigkeit"
        Me.cTaetigkeit.ReadOnly = True
        Me.cTaetigkeit.Visible = False
        Me.cTaetigkeit.Width = 115
        '
        'cEintritt
        '
        Me.cEintritt.DataPropertyName = "Eintritt"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cEintritt.DefaultCellStyle = DataGridViewCellStyle2
        Me.cEintritt.HeaderText = "Eintritt"
        Me.cEintritt.Name = "cEintritt"
        Me.cEintritt.ReadOnly = True
        '
        'cAustritt
        '
        Me.cAustritt.DataPropertyName = "Austritt"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cAustritt.DefaultCellStyle = DataGridViewCellStyle3
        Me.cAustritt.HeaderText = "Austritt"
        Me.cAustritt.Name = "cAustritt"
        Me.cAustritt.ReadOnly = True
        '
        'cLastLoginDate
        '
        Me.cLastLoginDate.DataPropertyName = "LastLogon"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cLastLoginDate.DefaultCellStyle = DataGridViewCellStyle4
        Me.cLastLoginDate.HeaderText = "Letzter Login"
        Me.cLastLoginDate.Name = "cLastLoginDate"
        Me.cLastLoginDate.ReadOnly = True
        '
        'cIsLockedOut
        '
        Me.cIsLockedOut.DataPropertyName = "IsLockedOut"
        Me.cIsLockedOut.FalseValue = ""
        Me.cIsLockedOut.HeaderText = "Gesperrt"
        Me.cIsLockedOut.Name = "cIsLockedOut"
        Me.cIsLockedOut.ReadOnly = True
        Me.cIsLockedOut.TrueValue = ""
        '
        'cmDatagrid
        '
        Me.cmDatagrid.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cmDatagrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miMAInfo, Me.miTurnus, Me.ToolStripMenuItem1, Me.miAnwesenheit, Me.miAbwesenheit, Me.ToolStripMenuItem2, Me.tscmdZeitterminal, Me.miMonatszettel})
        Me.cmDatagrid.Name = "cmDatagrid"
        Me.cmDatagrid.Size = New System.Drawing.Size(231, 148)
        '
        'miMAInfo
        '
        Me.miMAInfo.BackColor = System.Drawing.Color.White
        Me.miMAInfo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.miMAInfo.Name = "miMAInfo"
        Me.miMAInfo.Size = New System.Drawing.Size(230, 22)
        Me.miMAInfo.Text = "Mitarbeiter verwalten..."
        '
        'miTurnus
        '
        Me.miTurnus.Image = My.Resources.ApoM_Icons.software_update_available
        Me.miTurnus.Name = "miTurnus"
        Me.miTurnus.Size = New System.Drawing.Size(230, 22)
        Me.miTurnus.Text = "Turnus"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(227, 6)
        '
        'miAnwesenheit
        '
        Me.miAnwesenheit.Image = My.Resources.Resources.green_glossy_dot
        Me.miAnwesenheit.Name = "miAnwesenheit"
        Me.miAnwesenheit.Size = New System.Drawing.Size(230, 22)
        Me.miAnwesenheit.Text = "Abweichungen"
        '
        'miAbwesenheit
        '
        Me.miAbwesenheit.Image = My.Resources.Resources.red_glossy_dot
        Me.miAbwesenheit.Name = "miAbwesenheit"
        Me.miAbwesenheit.Size = New System.Drawing.Size(230, 22)
        Me.miAbwesenheit.Text = "Abwesenheiten"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(227, 6)
        '
        'tscmdZeitterminal
        '
        Me.tscmdZeitterminal.Image = My.Resources.Resources.Apps_clock
        Me.tscmdZeitterminal.Name = "tscmdZeitterminal"
        Me.tscmdZeitterminal.Size = New System.Drawing.Size(230, 22)
        Me.tscmdZeitterminal.Text = "Zeitterminal"
        '
        'miMonatszettel
        '
        Me.miMonatszettel.Image = My.Resources.ApoM_Icons.edit_paste
        Me.miMonatszettel.Name = "miMonatszettel"
        Me.miMonatszettel.Size = New System.Drawing.Size(230, 22)
        Me.miMonatszettel.Text = "Monatszettel"
        '
        'ssFooter
        '
        Me.ssFooter.BackColor = System.Drawing.Color.White
        Me.ssFooter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sslblRowCount, Me.sslblInfoEdit, Me.sslblInfoTurnus, Me.sslblInfoTurAbw, Me.sslblInfoAbwesenheit, Me.sslblInfoMonatszettel})
        Me.ssFooter.Location = New System.Drawing.Point(3, 574)
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.Size = New System.Drawing.Size(1116, 23)
        Me.ssFooter.TabIndex = 78
        Me.ssFooter.Text = "StatusStrip1"
        '
        'sslblRowCount
        '
        Me.sslblRowCount.Name = "sslblRowCount"
        Me.sslblRowCount.Size = New System.Drawing.Size(0, 18)
        '
        'sslblInfoEdit
        '
        Me.sslblInfoEdit.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.sslblInfoEdit.Name = "sslblInfoEdit"
        Me.sslblInfoEdit.Size = New System.Drawing.Size(220, 18)
        Me.sslblInfoEdit.Spring = True
        Me.sslblInfoEdit.Text = "[F2] Bearb."
        '
        'sslblInfoTurnus
        '
        Me.sslblInfoTurnus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.sslblInfoTurnus.Name = "sslblInfoTurnus"
        Me.sslblInfoTurnus.Size = New System.Drawing.Size(220, 18)
        Me.sslblInfoTurnus.Spring = True
        Me.sslblInfoTurnus.Text = "[F3] Turnus"
        '
        'sslblInfoTurAbw
        '
        Me.sslblInfoTurAbw.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.sslblInfoTurAbw.Name = "sslblInfoTurAbw"
        Me.sslblInfoTurAbw.Size = New System.Drawing.Size(220, 18)
        Me.sslblInfoTurAbw.Spring = True
        Me.sslblInfoTurAbw.Text = "[F6] Abweichungen"
        '
        'sslblInfoAbwesenheit
        '
        Me.sslblInfoAbwesenheit.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.sslblInfoAbwesenheit.Name = "sslblInfoAbwesenheit"
        Me.sslblInfoAbwesenheit.Size = New System.Drawing.Size(220, 18)
        Me.sslblInfoAbwesenheit.Spring = True
        Me.sslblInfoAbwesenheit.Text = "[F7] Abwesenheiten"
        '
        'sslblInfoMonatszettel
        '
        Me.sslblInfoMonatszettel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.sslblInfoMonatszettel.Name = "sslblInfoMonatszettel"
        Me.sslblInfoMonatszettel.Size = New System.Drawing.Size(220, 18)
        Me.sslblInfoMonatszettel.Spring = True
        Me.sslblInfoMonatszettel.Text = "[F8] Monatszettel"
        '
        'ttInfo
        '
        Me.ttInfo.AutomaticDelay = 200
        Me.ttInfo.AutoPopDelay = 10000
        Me.ttInfo.BackColor = System.Drawing.Color.White
        Me.ttInfo.ForeColor = System.Drawing.Color.Black
        Me.ttInfo.InitialDelay = 200
        Me.ttInfo.IsBalloon = True
        Me.ttInfo.ReshowDelay = 40
        Me.ttInfo.ShowAlways = True
        Me.ttInfo.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ttInfo.ToolTipTitle = "Hinweis"
        '
        'tlpHeader
        '
        Me.tlpHeader.AutoSize = True
        Me.tlpHeader.ColumnCount = 8
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 409.0!))
        Me.tlpHeader.Controls.Add(Me.txtSearch, 1, 0)
        Me.tlpHeader.Controls.Add(Me.Label1, 0, 0)
        Me.tlpHeader.Controls.Add(Me.ccbFunctionFilter, 3, 0)
        Me.tlpHeader.Controls.Add(Me.lblFunctionFilter, 2, 0)
        Me.tlpHeader.Controls.Add(Me.lblDepartmentsFilter, 4, 0)
        Me.tlpHeader.Controls.Add(Me.ccbDepartmentsFilter, 5, 0)
        Me.tlpHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpHeader.Location = New System.Drawing.Point(3, 69)
        Me.tlpHeader.Name = "tlpHeader"
        Me.tlpHeader.RowCount = 1
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.tlpHeader.Size = New System.Drawing.Size(1116, 29)
        Me.tlpHeader.TabIndex = 92
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtSearch.Location = New System.Drawing.Point(59, 3)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(155, 22)
        Me.txtSearch.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 14)
        Me.Label1.TabIndex = 93
        Me.Label1.Text = "Suche:"
        '
        'tsFilterActive
        '
        Me.tsFilterActive.BackColor = System.Drawing.Color.Yellow
        Me.tsFilterActive.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.tsFilterActive.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsFilterActive.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblFilterActive, Me.filterSeparator, Me.tscmdDeleteFilter})
        Me.tsFilterActive.Location = New System.Drawing.Point(3, 128)
        Me.tsFilterActive.Name = "tsFilterActive"
        Me.tsFilterActive.Size = New System.Drawing.Size(1116, 25)
        Me.tsFilterActive.TabIndex = 93
        Me.tsFilterActive.Text = "ToolStrip1"
        '
        'tslblFilterActive
        '
        Me.tslblFilterActive.Name = "tslblFilterActive"
        Me.tslblFilterActive.Size = New System.Drawing.Size(218, 22)
        Me.tslblFilterActive.Text = "Filter aktiv. n Elemente gefunden."
        '
        'filterSeparator
        '
        Me.filterSeparator.Name = "filterSeparator"
        Me.filterSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'tscmdDeleteFilter
        '
        Me.tscmdDeleteFilter.Image = My.Resources.ApoM_Icons.edit_delete
        Me.tscmdDeleteFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDeleteFilter.Name = "tscmdDeleteFilter"
        Me.tscmdDeleteFilter.Size = New System.Drawing.Size(110, 22)
        Me.tscmdDeleteFilter.Text = "Filter löschen"
        '
        'frmMitarbeiter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1122, 600)
        Me.Controls.Add(Me.dgMembersList)
        Me.Controls.Add(Me.tsFilterActive)
        Me.Controls.Add(Me.tsVerwalten)
        Me.Controls.Add(Me.tlpHeader)
        Me.Controls.Add(Me.tsMitarbeiter)
        Me.Controls.Add(Me.ssFooter)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.CompactSmallIcon
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.system_users
        Me.KeyPreview = True
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(750, 235)
        Me.Name = "frmMitarbeiter"
        Me.Text = "Mitarbeiterverwaltung"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.ssFooter, 0)
        Me.Controls.SetChildIndex(Me.tsMitarbeiter, 0)
        Me.Controls.SetChildIndex(Me.tlpHeader, 0)
        Me.Controls.SetChildIndex(Me.tsVerwalten, 0)
        Me.Controls.SetChildIndex(Me.tsFilterActive, 0)
        Me.Controls.SetChildIndex(Me.dgMembersList, 0)
        Me.tsVerwalten.ResumeLayout(False)
        Me.tsVerwalten.PerformLayout()
        Me.tsMitarbeiter.ResumeLayout(False)
        Me.tsMitarbeiter.PerformLayout()
        CType(Me.dgMembersList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmDatagrid.ResumeLayout(False)
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        Me.tlpHeader.ResumeLayout(False)
        Me.tlpHeader.PerformLayout()
        Me.tsFilterActive.ResumeLayout(False)
        Me.tsFilterActive.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
