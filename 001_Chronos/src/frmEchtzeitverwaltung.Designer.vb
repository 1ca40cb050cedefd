Partial Public Class frmEchtzeitverwaltung
    Inherits ATFormEx

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEchtzeitverwaltung))
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiOptionen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miLZ_Visible = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoKompatibelMitApoMenuVersion1521ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdtracktime = New System.Windows.Forms.ToolStripButton()
        Me.miSplitImport = New System.Windows.Forms.ToolStripSeparator()
        Me.miImport = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miImportGat = New System.Windows.Forms.ToolStripMenuItem()
        Me.miImportDor = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdTagBearbeiten = New System.Windows.Forms.ToolStripButton()
        Me.tcMain = New System.Windows.Forms.TabControl()
        Me.tImport = New System.Windows.Forms.TabPage()
        Me.scImport = New System.Windows.Forms.SplitContainer()
        Me.cbTaetigkeitFilter = New System.Windows.Forms.ComboBox()
        Me.dgImportFilter = New System.Windows.Forms.DataGridView()
        Me.cKoIDFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGeIDFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMAIDFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cNachnameFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVornameFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDatumFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKommtFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGehtFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBeginnFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBStsFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEndeFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEStsFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSZFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cAutoPauseFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLZ50Filter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLZ75Filter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLZ100Filter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTaetigkeitIDFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTaetigkeitFilter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cAktionFilter = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.tsImportFilter = New System.Windows.Forms.ToolStrip()
        Me.txcmdDeleteFilter = New System.Windows.Forms.ToolStripButton()
        Me.txcmdImportFilter = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.miCheckMenuFilter = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miCheckAllFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUncheckAllFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.miCheckSelectedFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUncheckSelectedFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdEditDay = New System.Windows.Forms.ToolStripButton()
        Me.cbTaetigkeit = New System.Windows.Forms.ComboBox()
        Me.dgImport = New System.Windows.Forms.DataGridView()
        Me.cKoID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGeID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMAID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cNachname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVorname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKommt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGeht = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBeginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBSts = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEnde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cESts = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSZ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cAutoPause = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLZ50 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLZ75 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLZ100 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTaetigkeitID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTaetigkeit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cImport = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.tsImport = New System.Windows.Forms.ToolStrip()
        Me.tscmdDelete = New System.Windows.Forms.ToolStripButton()
        Me.tscmdImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miCheckMenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miCheckAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUncheckAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miCheckSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUncheckselected = New System.Windows.Forms.ToolStripMenuItem()
        Me.tAnomalies = New System.Windows.Forms.TabPage()
        Me.scAnomalies = New System.Windows.Forms.SplitContainer()
        Me.dgAnomalies = New System.Windows.Forms.DataGridView()
        Me.cUID_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKoID_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGeID_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cNachname_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVorname_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDatum_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKommt_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGeht_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKoGe_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cStatus_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cStatusFull_A = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cAktion_A = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.tsAnomalies = New System.Windows.Forms.ToolStrip()
        Me.tscmdDelete_A = New System.Windows.Forms.ToolStripButton()
        Me.tscmdEdit_A = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.miCheckMenuA = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miCheckAllA = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUncheckAllA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.miCheckSelectedA = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUncheckSelectedA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickShowAnomaliesToday = New System.Windows.Forms.ToolStripButton()
        Me.tUnallocated = New System.Windows.Forms.TabPage()
        Me.dgUnallocated = New System.Windows.Forms.DataGridView()
        Me.cExterneMaIdUnallocated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cZeitstempelUnallocated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKoGeUnallocated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cStatusUnallocated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsUnallocated = New System.Windows.Forms.ToolStrip()
        Me.tscmdDelUnallocated = New System.Windows.Forms.ToolStripButton()
        Me.lblDatenimport = New System.Windows.Forms.Label()
        Me.tsHeader.SuspendLayout()
        Me.tcMain.SuspendLayout()
        Me.tImport.SuspendLayout()
        CType(Me.scImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scImport.Panel1.SuspendLayout()
        Me.scImport.Panel2.SuspendLayout()
        Me.scImport.SuspendLayout()
        CType(Me.dgImportFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsImportFilter.SuspendLayout()
        CType(Me.dgImport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsImport.SuspendLayout()
        Me.tAnomalies.SuspendLayout()
        CType(Me.scAnomalies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scAnomalies.Panel1.SuspendLayout()
        Me.scAnomalies.SuspendLayout()
        CType(Me.dgAnomalies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsAnomalies.SuspendLayout()
        Me.tUnallocated.SuspendLayout()
        CType(Me.dgUnallocated, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsUnallocated.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.tslblFirmaID, Me.ToolStripSeparator2, Me.tsmiOptionen, Me.tscmdtracktime, Me.miSplitImport, Me.miImport, Me.tscmdTagBearbeiten})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(1307, 39)
        Me.tsHeader.TabIndex = 87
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
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        Me.tslblFirmaID.Size = New System.Drawing.Size(65, 36)
        Me.tslblFirmaID.Text = "Muster GmbH"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'tsmiOptionen
        '
        Me.tsmiOptionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miLZ_Visible, Me.InfoKompatibelMitApoMenuVersion1521ToolStripMenuItem})
        Me.tsmiOptionen.Image = My.Resources.ApoM_Icons.emblem_system
        Me.tsmiOptionen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmiOptionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiOptionen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiOptionen.Name = "tsmiOptionen"
        Me.tsmiOptionen.Size = New System.Drawing.Size(45, 36)
        Me.tsmiOptionen.Text = "&Optionen"
        Me.tsmiOptionen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miLZ_Visible
        '
        Me.miLZ_Visible.CheckOnClick = True
        Me.miLZ_Visible.Name = "miLZ_Visible"
        Me.miLZ_Visible.Size = New System.Drawing.Size(440, 22)
        Me.miLZ_Visible.Text = "&Lagezuschläge anzeigen"
        '
        'InfoKompatibelMitApoMenuVersion1521ToolStripMenuItem
        '
        Me.InfoKompatibelMitApoMenuVersion1521ToolStripMenuItem.Image = My.Resources.ApoM_Icons.help_browser
        Me.InfoKompatibelMitApoMenuVersion1521ToolStripMenuItem.Name = "InfoKompatibelMitApoMenuVersion1521ToolStripMenuItem"
        Me.InfoKompatibelMitApoMenuVersion1521ToolStripMenuItem.Size = New System.Drawing.Size(440, 22)
        Me.InfoKompatibelMitApoMenuVersion1521ToolStripMenuItem.Text = "Info: Kompatibel mit ApoMenu ab ApoMenu-Version 1.5.21"
        '
        'tscmdtracktime
        '
        Me.tscmdtracktime.Image = My.Resources.ApoM_Icons.help_browser
        Me.tscmdtracktime.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdtracktime.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdtracktime.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdtracktime.Name = "tscmdtracktime"
        Me.tscmdtracktime.Size = New System.Drawing.Size(221, 36)
        Me.tscmdtracktime.Text = "&Anbinden anderer Systeme?"
        Me.tscmdtracktime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miSplitImport
        '
        Me.miSplitImport.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.miSplitImport.Name = "miSplitImport"
        Me.miSplitImport.Size = New System.Drawing.Size(6, 39)
        '
        'miImport
        '
        Me.miImport.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.miImport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miImportGat, Me.miImportDor})
        Me.miImport.Image = My.Resources.ApoM_Icons.format_indent_less
        Me.miImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.miImport.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.miImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miImport.Name = "miImport"
        Me.miImport.Size = New System.Drawing.Size(94, 36)
        Me.miImport.Text = "&Import"
        Me.miImport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miImportGat
        '
        Me.miImportGat.Image = My.Resources.Resources.Gat_32x32
        Me.miImportGat.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.miImportGat.Name = "miImportGat"
        Me.miImportGat.Size = New System.Drawing.Size(262, 38)
        Me.miImportGat.Text = "von Gantner-Terminal(s)"
        '
        'miImportDor
        '
        Me.miImportDor.Image = My.Resources.ApoM_Icons.format_indent_less
        Me.miImportDor.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.miImportDor.Name = "miImportDor"
        Me.miImportDor.Size = New System.Drawing.Size(262, 38)
        Me.miImportDor.Text = "von Dormakaba-Terminal(s)"
        '
        'tscmdTagBearbeiten
        '
        Me.tscmdTagBearbeiten.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdTagBearbeiten.Image = My.Resources.ApoM_Icons.appointment_new
        Me.tscmdTagBearbeiten.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdTagBearbeiten.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdTagBearbeiten.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdTagBearbeiten.Name = "tscmdTagBearbeiten"
        Me.tscmdTagBearbeiten.Size = New System.Drawing.Size(138, 36)
        Me.tscmdTagBearbeiten.Text = "&Tag bearbeiten"
        Me.tscmdTagBearbeiten.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tcMain
        '
        Me.tcMain.Controls.Add(Me.tImport)
        Me.tcMain.Controls.Add(Me.tAnomalies)
        Me.tcMain.Controls.Add(Me.tUnallocated)
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.Location = New System.Drawing.Point(3, 69)
        Me.tcMain.Margin = New System.Windows.Forms.Padding(0)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.Padding = New System.Drawing.Point(0, 0)
        Me.tcMain.SelectedIndex = 0
        Me.tcMain.Size = New System.Drawing.Size(1307, 592)
        Me.tcMain.TabIndex = 88
        '
        'tImport
        '
        Me.tImport.Controls.Add(Me.scImport)
        Me.tImport.Location = New System.Drawing.Point(4, 23)
        Me.tImport.Name = "tImport"
        Me.tImport.Size = New System.Drawing.Size(1299, 565)
        Me.tImport.TabIndex = 0
        Me.tImport.Text = "Importieren"
        Me.tImport.UseVisualStyleBackColor = True
        '
        'scImport
        '
        Me.scImport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scImport.Location = New System.Drawing.Point(0, 0)
        Me.scImport.Name = "scImport"
        Me.scImport.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scImport.Panel1
        '
        Me.scImport.Panel1.Controls.Add(Me.cbTaetigkeitFilter)
        Me.scImport.Panel1.Controls.Add(Me.dgImportFilter)
        Me.scImport.Panel1.Controls.Add(Me.tsImportFilter)
        '
        'scImport.Panel2
        '
        Me.scImport.Panel2.Controls.Add(Me.cbTaetigkeit)
        Me.scImport.Panel2.Controls.Add(Me.dgImport)
        Me.scImport.Panel2.Controls.Add(Me.tsImport)
        Me.scImport.Size = New System.Drawing.Size(1299, 565)
        Me.scImport.SplitterDistance = 149
        Me.scImport.TabIndex = 90
        '
        'cbTaetigkeitFilter
        '
        Me.cbTaetigkeitFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTaetigkeitFilter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTaetigkeitFilter.FormattingEnabled = True
        Me.cbTaetigkeitFilter.Location = New System.Drawing.Point(815, 65)
        Me.cbTaetigkeitFilter.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbTaetigkeitFilter.Name = "cbTaetigkeitFilter"
        Me.cbTaetigkeitFilter.Size = New System.Drawing.Size(111, 22)
        Me.cbTaetigkeitFilter.TabIndex = 90
        Me.cbTaetigkeitFilter.Visible = False
        '
        'dgImportFilter
        '
        Me.dgImportFilter.AllowUserToAddRows = False
        Me.dgImportFilter.AllowUserToDeleteRows = False
        Me.dgImportFilter.AllowUserToResizeRows = False
        Me.dgImportFilter.BackgroundColor = System.Drawing.Color.Honeydew
        Me.dgImportFilter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgImportFilter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cKoIDFilter, Me.cGeIDFilter, Me.cMAIDFilter, Me.cNachnameFilter, Me.cVornameFilter, Me.cDatumFilter, Me.cKommtFilter, Me.cGehtFilter, Me.cBeginnFilter, Me.cBStsFilter, Me.cEndeFilter, Me.cEStsFilter, Me.cSZFilter, Me.cAutoPauseFilter, Me.cLZ50Filter, Me.cLZ75Filter, Me.cLZ100Filter, Me.cTaetigkeitIDFilter, Me.cTaetigkeitFilter, Me.cAktionFilter})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgImportFilter.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgImportFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgImportFilter.Location = New System.Drawing.Point(0, 25)
        Me.dgImportFilter.Margin = New System.Windows.Forms.Padding(0)
        Me.dgImportFilter.Name = "dgImportFilter"
        Me.dgImportFilter.RowHeadersVisible = False
        Me.dgImportFilter.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgImportFilter.Size = New System.Drawing.Size(1299, 124)
        Me.dgImportFilter.TabIndex = 93
        '
        'cKoIDFilter
        '
        Me.cKoIDFilter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cKoIDFilter.DataPropertyName = "KoID"
        Me.cKoIDFilter.HeaderText = "KoID"
        Me.cKoIDFilter.Name = "cKoIDFilter"
        Me.cKoIDFilter.ReadOnly = True
        Me.cKoIDFilter.Visible = False
        '
        'cGeIDFilter
        '
        Me.cGeIDFilter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cGeIDFilter.DataPropertyName = "GeID"
        Me.cGeIDFilter.HeaderText = "GeID"
        Me.cGeIDFilter.Name = "cGeIDFilter"
        Me.cGeIDFilter.ReadOnly = True
        Me.cGeIDFilter.Visible = False
        '
        'cMAIDFilter
        '
        Me.cMAIDFilter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cMAIDFilter.DataPropertyName = "MAID"
        Me.cMAIDFilter.HeaderText = "MAID"
        Me.cMAIDFilter.Name = "cMAIDFilter"
        Me.cMAIDFilter.ReadOnly = True
        Me.cMAIDFilter.Visible = False
        '
        'cNachnameFilter
        '
        Me.cNachnameFilter.DataPropertyName = "Nachname"
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cNachnameFilter.DefaultCellStyle = DataGridViewCellStyle2
        Me.cNachnameFilter.HeaderText = "Nachname"
        Me.cNachnameFilter.Name = "cNachnameFilter"
        Me.cNachnameFilter.ReadOnly = True
        '
        'cVornameFilter
        '
        Me.cVornameFilter.DataPropertyName = "Vorname"
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cVornameFilter.DefaultCellStyle = DataGridViewCellStyle3
        Me.cVornameFilter.HeaderText = "Vorname"
        Me.cVornameFilter.Name = "cVornameFilter"
        Me.cVornameFilter.ReadOnly = True
        '
        'cDatumFilter
        '
        Me.cDatumFilter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cDatumFilter.DataPropertyName = "Datum"
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cDatumFilter.DefaultCellStyle = DataGridViewCellStyle4
        Me.cDatumFilter.HeaderText = "Datum"
        Me.cDatumFilter.Name = "cDatumFilter"
        Me.cDatumFilter.ReadOnly = True
        '
        'cKommtFilter
        '
        Me.cKommtFilter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cKommtFilter.DataPropertyName = "KommtDisplay"
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle5.Format = "t"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.cKommtFilter.DefaultCellStyle = DataGridViewCellStyle5
        Me.cKommtFilter.HeaderText = "Kommt"
        Me.cKommtFilter.MaxInputLength = 5
        Me.cKommtFilter.Name = "cKommtFilter"
        Me.cKommtFilter.ReadOnly = True
        '
        'cGehtFilter
        '
        Me.cGehtFilter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cGehtFilter.DataPropertyName = "GehtDisplay"
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle6.Format = "t"
        Me.cGehtFilter.DefaultCellStyle = DataGridViewCellStyle6
        Me.cGehtFilter.HeaderText = "Geht"
        Me.cGehtFilter.MaxInputLength = 5
        Me.cGehtFilter.Name = "cGehtFilter"
        Me.cGehtFilter.ReadOnly = True
        '
        'cBeginnFilter
        '
        Me.cBeginnFilter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cBeginnFilter.DataPropertyName = "BeginnEdit"
        DataGridViewCellStyle7.Format = "t"
        Me.cBeginnFilter.DefaultCellStyle = DataGridViewCellStyle7
        Me.cBeginnFilter.HeaderText = "Beginn"
        Me.cBeginnFilter.MaxInputLength = 5
        Me.cBeginnFilter.Name = "cBeginnFilter"
        '
        'cBStsFilter
        '
        Me.cBStsFilter.DataPropertyName = "RundungBeginn"
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cBStsFilter.DefaultCellStyle = DataGridViewCellStyle8
        Me.cBStsFilter.HeaderText = "Rund.Art"
        Me.cBStsFilter.Name = "cBStsFilter"
        Me.cBStsFilter.ReadOnly = True
        Me.cBStsFilter.ToolTipText = "Beginn runden"
        '
        'cEndeFilter
        '
        Me.cEndeFilter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cEndeFilter.DataPropertyName = "EndeEdit"
        DataGridViewCellStyle9.Format = "t"
        Me.cEndeFilter.DefaultCellStyle = DataGridViewCellStyle9
        Me.cEndeFilter.HeaderText = "Ende"
        Me.cEndeFilter.MaxInputLength = 5
        Me.cEndeFilter.Name = "cEndeFilter"
        '
        'cEStsFilter
        '
        Me.cEStsFilter.DataPropertyName = "RundungEnde"
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cEStsFilter.DefaultCellStyle = DataGridViewCellStyle10
        Me.cEStsFilter.HeaderText = "Rund.Art"
        Me.cEStsFilter.Name = "cEStsFilter"
        Me.cEStsFilter.ReadOnly = True
        Me.cEStsFilter.ToolTipText = "Ende runden"
        '
        'cSZFilter
        '
        Me.cSZFilter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cSZFilter.DataPropertyName = "SZ"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle11.Format = "F2"
        Me.cSZFilter.DefaultCellStyle = DataGridViewCellStyle11
        Me.cSZFilter.HeaderText = "SZ"
        Me.cSZFilter.Name = "cSZFilter"
        Me.cSZFilter.ReadOnly = True
        Me.cSZFilter.Width = 50
        '
        'cAutoPauseFilter
        '
        Me.cAutoPauseFilter.DataPropertyName = "AutomPauseDurationInHours"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle12.Format = "F2"
        Me.cAutoPauseFilter.DefaultCellStyle = DataGridViewCellStyle12
        Me.cAutoPauseFilter.HeaderText = "autom.Pause"
        Me.cAutoPauseFilter.Name = "cAutoPauseFilter"
        Me.cAutoPauseFilter.ReadOnly = True
        '
        'cLZ50Filter
        '
        Me.cLZ50Filter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cLZ50Filter.DataPropertyName = "LZ50"
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle13.Format = "F2"
        Me.cLZ50Filter.DefaultCellStyle = DataGridViewCellStyle13
        Me.cLZ50Filter.HeaderText = "LZ50"
        Me.cLZ50Filter.Name = "cLZ50Filter"
        Me.cLZ50Filter.ReadOnly = True
        Me.cLZ50Filter.Visible = False
        Me.cLZ50Filter.Width = 50
        '
        'cLZ75Filter
        '
        Me.cLZ75Filter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cLZ75Filter.DataPropertyName = "LZ75"
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle14.Format = "F2"
        Me.cLZ75Filter.DefaultCellStyle = DataGridViewCellStyle14
        Me.cLZ75Filter.HeaderText = "LZ75"
        Me.cLZ75Filter.Name = "cLZ75Filter"
        Me.cLZ75Filter.ReadOnly = True
        Me.cLZ75Filter.Visible = False
        Me.cLZ75Filter.Width = 50
        '
        'cLZ100Filter
        '
        Me.cLZ100Filter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cLZ100Filter.DataPropertyName = "LZ100"
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle15.Format = "F2"
        Me.cLZ100Filter.DefaultCellStyle = DataGridViewCellStyle15
        Me.cLZ100Filter.HeaderText = "LZ100"
        Me.cLZ100Filter.Name = "cLZ100Filter"
        Me.cLZ100Filter.ReadOnly = True
        Me.cLZ100Filter.Visible = False
        Me.cLZ100Filter.Width = 50
        '
        'cTaetigkeitIDFilter
        '
        Me.cTaetigkeitIDFilter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cTaetigkeitIDFilter.DataPropertyName = "TaetigkeitID"
        Me.cTaetigkeitIDFilter.HeaderText = "TaetigkeitID"
        Me.cTaetigkeitIDFilter.Name = "cTaetigkeitIDFilter"
        Me.cTaetigkeitIDFilter.ReadOnly = True
        Me.cTaetigkeitIDFilter.Visible = False
        '
        'cTaetigkeitFilter
        '
        Me.cTaetigkeitFilter.DataPropertyName = "TaetigkeitName"
        Me.cTaetigkeitFilter.HeaderText = "Tätigkeit"
        Me.cTaetigkeitFilter.Name = "cTaetigkeitFilter"
        Me.cTaetigkeitFilter.ReadOnly = True
        '
        'cAktionFilter
        '
        Me.cAktionFilter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cAktionFilter.DataPropertyName = "Selected"
        Me.cAktionFilter.FalseValue = "False"
        Me.cAktionFilter.HeaderText = "Aktion"
        Me.cAktionFilter.Name = "cAktionFilter"
        Me.cAktionFilter.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.cAktionFilter.TrueValue = "True"
        Me.cAktionFilter.Width = 30
        '
        'tsImportFilter
        '
        Me.tsImportFilter.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.tsImportFilter.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsImportFilter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txcmdDeleteFilter, Me.txcmdImportFilter, Me.ToolStripSeparator5, Me.miCheckMenuFilter, Me.ToolStripLabel2, Me.ToolStripSeparator7, Me.tscmdEditDay})
        Me.tsImportFilter.Location = New System.Drawing.Point(0, 0)
        Me.tsImportFilter.Name = "tsImportFilter"
        Me.tsImportFilter.Size = New System.Drawing.Size(1299, 25)
        Me.tsImportFilter.TabIndex = 92
        Me.tsImportFilter.Text = "ToolStrip1"
        '
        'txcmdDeleteFilter
        '
        Me.txcmdDeleteFilter.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.txcmdDeleteFilter.Image = My.Resources.ApoM_Icons.cancel
        Me.txcmdDeleteFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.txcmdDeleteFilter.Name = "txcmdDeleteFilter"
        Me.txcmdDeleteFilter.Size = New System.Drawing.Size(79, 22)
        Me.txcmdDeleteFilter.Text = "&Löschen"
        '
        'txcmdImportFilter
        '
        Me.txcmdImportFilter.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.txcmdImportFilter.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.txcmdImportFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.txcmdImportFilter.Name = "txcmdImportFilter"
        Me.txcmdImportFilter.Size = New System.Drawing.Size(101, 22)
        Me.txcmdImportFilter.Text = "&Importieren"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'miCheckMenuFilter
        '
        Me.miCheckMenuFilter.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.miCheckMenuFilter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCheckAllFilter, Me.miUncheckAllFilter, Me.ToolStripSeparator4, Me.miCheckSelectedFilter, Me.miUncheckSelectedFilter})
        Me.miCheckMenuFilter.Image = My.Resources.ApoM_Icons.format_list_bullets
        Me.miCheckMenuFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miCheckMenuFilter.Name = "miCheckMenuFilter"
        Me.miCheckMenuFilter.Size = New System.Drawing.Size(107, 22)
        Me.miCheckMenuFilter.Text = "Selektieren"
        '
        'miCheckAllFilter
        '
        Me.miCheckAllFilter.Image = My.Resources.Resources.CheckedTrue
        Me.miCheckAllFilter.Name = "miCheckAllFilter"
        Me.miCheckAllFilter.Size = New System.Drawing.Size(203, 22)
        Me.miCheckAllFilter.Text = "Alle anhaken"
        '
        'miUncheckAllFilter
        '
        Me.miUncheckAllFilter.Image = My.Resources.Resources.CheckedFalse
        Me.miUncheckAllFilter.Name = "miUncheckAllFilter"
        Me.miUncheckAllFilter.Size = New System.Drawing.Size(203, 22)
        Me.miUncheckAllFilter.Text = "Alle abhaken"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(200, 6)
        '
        'miCheckSelectedFilter
        '
        Me.miCheckSelectedFilter.Image = My.Resources.Resources.CheckedTrue
        Me.miCheckSelectedFilter.Name = "miCheckSelectedFilter"
        Me.miCheckSelectedFilter.Size = New System.Drawing.Size(203, 22)
        Me.miCheckSelectedFilter.Text = "Markierung anhaken"
        '
        'miUncheckSelectedFilter
        '
        Me.miUncheckSelectedFilter.Image = My.Resources.Resources.CheckedFalse
        Me.miUncheckSelectedFilter.Name = "miUncheckSelectedFilter"
        Me.miUncheckSelectedFilter.Size = New System.Drawing.Size(203, 22)
        Me.miUncheckSelectedFilter.Text = "Markierung abhaken"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(119, 22)
        Me.ToolStripLabel2.Text = "Zeitspannenfilter"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'tscmdEditDay
        '
        Me.tscmdEditDay.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdEditDay.Image = My.Resources.ApoM_Icons.appointment_new
        Me.tscmdEditDay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdEditDay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdEditDay.Name = "tscmdEditDay"
        Me.tscmdEditDay.Size = New System.Drawing.Size(122, 22)
        Me.tscmdEditDay.Text = "Tag bearbeiten"
        Me.tscmdEditDay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbTaetigkeit
        '
        Me.cbTaetigkeit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTaetigkeit.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTaetigkeit.FormattingEnabled = True
        Me.cbTaetigkeit.Location = New System.Drawing.Point(815, 67)
        Me.cbTaetigkeit.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbTaetigkeit.Name = "cbTaetigkeit"
        Me.cbTaetigkeit.Size = New System.Drawing.Size(111, 22)
        Me.cbTaetigkeit.TabIndex = 89
        Me.cbTaetigkeit.Visible = False
        '
        'dgImport
        '
        Me.dgImport.AllowUserToAddRows = False
        Me.dgImport.AllowUserToDeleteRows = False
        Me.dgImport.AllowUserToResizeRows = False
        Me.dgImport.BackgroundColor = System.Drawing.Color.Honeydew
        Me.dgImport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgImport.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cKoID, Me.cGeID, Me.cMAID, Me.cNachname, Me.cVorname, Me.cDatum, Me.cKommt, Me.cGeht, Me.cBeginn, Me.cBSts, Me.cEnde, Me.cESts, Me.cSZ, Me.cAutoPause, Me.cLZ50, Me.cLZ75, Me.cLZ100, Me.cTaetigkeitID, Me.cTaetigkeit, Me.cImport})
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgImport.DefaultCellStyle = DataGridViewCellStyle16
        Me.dgImport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgImport.Location = New System.Drawing.Point(0, 25)
        Me.dgImport.Margin = New System.Windows.Forms.Padding(0)
        Me.dgImport.Name = "dgImport"
        Me.dgImport.RowHeadersVisible = False
        Me.dgImport.RowHeadersWidth = 25
        Me.dgImport.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgImport.Size = New System.Drawing.Size(1299, 387)
        Me.dgImport.TabIndex = 4
        '
        'cKoID
        '
        Me.cKoID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cKoID.DataPropertyName = "KoID"
        Me.cKoID.HeaderText = "KoID"
        Me.cKoID.Name = "cKoID"
        Me.cKoID.ReadOnly = True
        Me.cKoID.Visible = False
        '
        'cGeID
        '
        Me.cGeID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cGeID.DataPropertyName = "GeID"
        Me.cGeID.HeaderText = "GeID"
        Me.cGeID.Name = "cGeID"
        Me.cGeID.ReadOnly = True
        Me.cGeID.Visible = False
        '
        'cMAID
        '
        Me.cMAID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cMAID.DataPropertyName = "MAID"
        Me.cMAID.HeaderText = "MAID"
        Me.cMAID.Name = "cMAID"
        Me.cMAID.ReadOnly = True
        Me.cMAID.Visible = False
        '
        'cNachname
        '
        Me.cNachname.DataPropertyName = "Nachname"
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cNachname.DefaultCellStyle = DataGridViewCellStyle17
        Me.cNachname.HeaderText = "Nachname"
        Me.cNachname.Name = "cNachname"
        Me.cNachname.ReadOnly = True
        '
        'cVorname
        '
        Me.cVorname.DataPropertyName = "Vorname"
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cVorname.DefaultCellStyle = DataGridViewCellStyle18
        Me.cVorname.HeaderText = "Vorname"
        Me.cVorname.Name = "cVorname"
        Me.cVorname.ReadOnly = True
        '
        'cDatum
        '
        Me.cDatum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cDatum.DataPropertyName = "Datum"
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cDatum.DefaultCellStyle = DataGridViewCellStyle19
        Me.cDatum.HeaderText = "Datum"
        Me.cDatum.Name = "cDatum"
        Me.cDatum.ReadOnly = True
        '
        'cKommt
        '
        Me.cKommt.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cKommt.DataPropertyName = "KommtDisplay"
        DataGridViewCellStyle20.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle20.Format = "t"
        DataGridViewCellStyle20.NullValue = Nothing
        Me.cKommt.DefaultCellStyle = DataGridViewCellStyle20
        Me.cKommt.HeaderText = "Kommt"
        Me.cKommt.MaxInputLength = 5
        Me.cKommt.Name = "cKommt"
        Me.cKommt.ReadOnly = True
        '
        'cGeht
        '
        Me.cGeht.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cGeht.DataPropertyName = "GehtDisplay"
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle21.Format = "t"
        Me.cGeht.DefaultCellStyle = DataGridViewCellStyle21
        Me.cGeht.HeaderText = "Geht"
        Me.cGeht.MaxInputLength = 5
        Me.cGeht.Name = "cGeht"
        Me.cGeht.ReadOnly = True
        '
        'cBeginn
        '
        Me.cBeginn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cBeginn.DataPropertyName = "BeginnEdit"
        DataGridViewCellStyle22.Format = "t"
        Me.cBeginn.DefaultCellStyle = DataGridViewCellStyle22
        Me.cBeginn.HeaderText = "Beginn"
        Me.cBeginn.MaxInputLength = 5
        Me.cBeginn.Name = "cBeginn"
        '
        'cBSts
        '
        Me.cBSts.DataPropertyName = "RundungBeginn"
        DataGridViewCellStyle23.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cBSts.DefaultCellStyle = DataGridViewCellStyle23
        Me.cBSts.HeaderText = "Rund.Art"
        Me.cBSts.Name = "cBSts"
        Me.cBSts.ReadOnly = True
        Me.cBSts.ToolTipText = "Beginn runden"
        '
        'cEnde
        '
        Me.cEnde.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cEnde.DataPropertyName = "EndeEdit"
        DataGridViewCellStyle24.Format = "t"
        Me.cEnde.DefaultCellStyle = DataGridViewCellStyle24
        Me.cEnde.HeaderText = "Ende"
        Me.cEnde.MaxInputLength = 5
        Me.cEnde.Name = "cEnde"
        '
        'cESts
        '
        Me.cESts.DataPropertyName = "RundungEnde"
        DataGridViewCellStyle25.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cESts.DefaultCellStyle = DataGridViewCellStyle25
        Me.cESts.HeaderText = "Rund.Art"
        Me.cESts.Name = "cESts"
        Me.cESts.ReadOnly = True
        Me.cESts.ToolTipText = "Ende runden"
        '
        'cSZ
        '
        Me.cSZ.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cSZ.DataPropertyName = "SZ"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle26.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle26.Format = "F2"
        Me.cSZ.DefaultCellStyle = DataGridViewCellStyle26
        Me.cSZ.HeaderText = "SZ"
        Me.cSZ.Name = "cSZ"
        Me.cSZ.ReadOnly = True
        Me.cSZ.Width = 50
        '
        'cAutoPause
        '
        Me.cAutoPause.DataPropertyName = "AutomPauseDurationInHours"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle27.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle27.Format = "F2"
        DataGridViewCellStyle27.NullValue = Nothing
        Me.cAutoPause.DefaultCellStyle = DataGridViewCellStyle27
        Me.cAutoPause.HeaderText = "Auto.Pause"
        Me.cAutoPause.Name = "cAutoPause"
        Me.cAutoPause.ReadOnly = True
        '
        'cLZ50
        '
        Me.cLZ50.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cLZ50.DataPropertyName = "LZ50"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle28.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle28.Format = "F2"
        Me.cLZ50.DefaultCellStyle = DataGridViewCellStyle28
        Me.cLZ50.HeaderText = "LZ50"
        Me.cLZ50.Name = "cLZ50"
        Me.cLZ50.ReadOnly = True
        Me.cLZ50.Visible = False
        Me.cLZ50.Width = 50
        '
        'cLZ75
        '
        Me.cLZ75.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cLZ75.DataPropertyName = "LZ75"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle29.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle29.Format = "F2"
        Me.cLZ75.DefaultCellStyle = DataGridViewCellStyle29
        Me.cLZ75.HeaderText = "LZ75"
        Me.cLZ75.Name = "cLZ75"
        Me.cLZ75.ReadOnly = True
        Me.cLZ75.Visible = False
        Me.cLZ75.Width = 50
        '
        'cLZ100
        '
        Me.cLZ100.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cLZ100.DataPropertyName = "LZ100"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle30.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle30.Format = "F2"
        Me.cLZ100.DefaultCellStyle = DataGridViewCellStyle30
        Me.cLZ100.HeaderText = "LZ100"
        Me.cLZ100.Name = "cLZ100"
        Me.cLZ100.ReadOnly = True
        Me.cLZ100.Visible = False
        Me.cLZ100.Width = 50
        '
        'cTaetigkeitID
        '
        Me.cTaetigkeitID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cTaetigkeitID.DataPropertyName = "TaetigkeitID"
        Me.cTaetigkeitID.HeaderText = "TaetigkeitID"
        Me.cTaetigkeitID.Name = "cTaetigkeitID"
        Me.cTaetigkeitID.ReadOnly = True
        Me.cTaetigkeitID.Visible = False
        '
        'cTaetigkeit
        '
        Me.cTaetigkeit.DataPropertyName = "TaetigkeitName"
        Me.cTaetigkeit.HeaderText = "Tätigkeit"
        Me.cTaetigkeit.Name = "cTaetigkeit"
        Me.cTaetigkeit.ReadOnly = True
        '
        'cImport
        '
        Me.cImport.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cImport.DataPropertyName = "Selected"
        Me.cImport.FalseValue = "False"
        Me.cImport.HeaderText = "Aktion"
        Me.cImport.Name = "cImport"
        Me.cImport.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.cImport.TrueValue = "True"
        Me.cImport.Width = 30
        '
        'tsImport
        '
        Me.tsImport.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.tsImport.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsImport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdDelete, Me.tscmdImport, Me.ToolStripSeparator1, Me.miCheckMenu})
        Me.tsImport.Location = New System.Drawing.Point(0, 0)
        Me.tsImport.Name = "tsImport"
        Me.tsImport.Size = New System.Drawing.Size(1299, 25)
        Me.tsImport.TabIndex = 1
        Me.tsImport.Text = "ToolStrip1"
        '
        'tscmdDelete
        '
        Me.tscmdDelete.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdDelete.Image = My.Resources.ApoM_Icons.cancel
        Me.tscmdDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDelete.Name = "tscmdDelete"
        Me.tscmdDelete.Size = New System.Drawing.Size(79, 22)
        Me.tscmdDelete.Text = "&Löschen"
        '
        'tscmdImport
        '
        Me.tscmdImport.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdImport.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.tscmdImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdImport.Name = "tscmdImport"
        Me.tscmdImport.Size = New System.Drawing.Size(101, 22)
        Me.tscmdImport.Text = "&Importieren"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'miCheckMenu
        '
        Me.miCheckMenu.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.miCheckMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCheckAll, Me.miUncheckAll, Me.ToolStripMenuItem1, Me.miCheckSelected, Me.miUncheckselected})
        Me.miCheckMenu.Image = My.Resources.ApoM_Icons.format_list_bullets
        Me.miCheckMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miCheckMenu.Name = "miCheckMenu"
        Me.miCheckMenu.Size = New System.Drawing.Size(107, 22)
        Me.miCheckMenu.Text = "Selektieren"
        '
        'miCheckAll
        '
        Me.miCheckAll.Image = My.Resources.Resources.CheckedTrue
        Me.miCheckAll.Name = "miCheckAll"
        Me.miCheckAll.Size = New System.Drawing.Size(203, 22)
        Me.miCheckAll.Text = "Alle anhaken"
        '
        'miUncheckAll
        '
        Me.miUncheckAll.Image = My.Resources.Resources.CheckedFalse
        Me.miUncheckAll.Name = "miUncheckAll"
        Me.miUncheckAll.Size = New System.Drawing.Size(203, 22)
        Me.miUncheckAll.Text = "Alle abhaken"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(200, 6)
        '
        'miCheckSelected
        '
        Me.miCheckSelected.Image = My.Resources.Resources.CheckedTrue
        Me.miCheckSelected.Name = "miCheckSelected"
        Me.miCheckSelected.Size = New System.Drawing.Size(203, 22)
        Me.miCheckSelected.Text = "Markierung anhaken"
        '
        'miUncheckselected
        '
        Me.miUncheckselected.Image = My.Resources.Resources.CheckedFalse
        Me.miUncheckselected.Name = "miUncheckselected"
        Me.miUncheckselected.Size = New System.Drawing.Size(203, 22)
        Me.miUncheckselected.Text = "Markierung abhaken"
        '
        'tAnomalies
        '
        Me.tAnomalies.Controls.Add(Me.scAnomalies)
        Me.tAnomalies.Location = New System.Drawing.Point(4, 23)
        Me.tAnomalies.Name = "tAnomalies"
        Me.tAnomalies.Size = New System.Drawing.Size(1299, 565)
        Me.tAnomalies.TabIndex = 1
        Me.tAnomalies.Text = "Offene Anomalien"
        Me.tAnomalies.UseVisualStyleBackColor = True
        '
        'scAnomalies
        '
        Me.scAnomalies.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scAnomalies.Location = New System.Drawing.Point(0, 0)
        Me.scAnomalies.Name = "scAnomalies"
        Me.scAnomalies.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scAnomalies.Panel1
        '
        Me.scAnomalies.Panel1.Controls.Add(Me.dgAnomalies)
        Me.scAnomalies.Panel1.Controls.Add(Me.tsAnomalies)
        '
        'scAnomalies.Panel2
        '
        Me.scAnomalies.Panel2.AutoScroll = True
        Me.scAnomalies.Size = New System.Drawing.Size(1299, 565)
        Me.scAnomalies.SplitterDistance = 193
        Me.scAnomalies.TabIndex = 3
        '
        'dgAnomalies
        '
        Me.dgAnomalies.AllowUserToAddRows = False
        Me.dgAnomalies.AllowUserToDeleteRows = False
        Me.dgAnomalies.AllowUserToResizeRows = False
        Me.dgAnomalies.BackgroundColor = System.Drawing.Color.LightYellow
        Me.dgAnomalies.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgAnomalies.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cUID_A, Me.cKoID_A, Me.cGeID_A, Me.cNachname_A, Me.cVorname_A, Me.cDatum_A, Me.cKommt_A, Me.cGeht_A, Me.cKoGe_A, Me.cStatus_A, Me.cStatusFull_A, Me.cAktion_A})
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle31.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle31.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle31.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle31.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAnomalies.DefaultCellStyle = DataGridViewCellStyle31
        Me.dgAnomalies.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAnomalies.Location = New System.Drawing.Point(0, 25)
        Me.dgAnomalies.Margin = New System.Windows.Forms.Padding(0)
        Me.dgAnomalies.Name = "dgAnomalies"
        Me.dgAnomalies.RowHeadersWidth = 25
        Me.dgAnomalies.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgAnomalies.Size = New System.Drawing.Size(1299, 168)
        Me.dgAnomalies.TabIndex = 3
        '
        'cUID_A
        '
        Me.cUID_A.DataPropertyName = "UID"
        Me.cUID_A.HeaderText = "UID"
        Me.cUID_A.Name = "cUID_A"
        Me.cUID_A.Visible = False
        '
        'cKoID_A
        '
        Me.cKoID_A.DataPropertyName = "KoID"
        Me.cKoID_A.HeaderText = "KoID"
        Me.cKoID_A.Name = "cKoID_A"
        Me.cKoID_A.Visible = False
        '
        'cGeID_A
        '
        Me.cGeID_A.DataPropertyName = "GeID"
        Me.cGeID_A.HeaderText = "GeID"
        Me.cGeID_A.Name = "cGeID_A"
        Me.cGeID_A.Visible = False
        '
        'cNachname_A
        '
        Me.cNachname_A.DataPropertyName = "Nachname"
        DataGridViewCellStyle32.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cNachname_A.DefaultCellStyle = DataGridViewCellStyle32
        Me.cNachname_A.HeaderText = "Nachname"
        Me.cNachname_A.Name = "cNachname_A"
        Me.cNachname_A.ReadOnly = True
        '
        'cVorname_A
        '
        Me.cVorname_A.DataPropertyName = "Vorname"
        DataGridViewCellStyle33.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cVorname_A.DefaultCellStyle = DataGridViewCellStyle33
        Me.cVorname_A.HeaderText = "Vorname"
        Me.cVorname_A.Name = "cVorname_A"
        Me.cVorname_A.ReadOnly = True
        '
        'cDatum_A
        '
        Me.cDatum_A.DataPropertyName = "Datum"
        DataGridViewCellStyle34.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cDatum_A.DefaultCellStyle = DataGridViewCellStyle34
        Me.cDatum_A.HeaderText = "Datum"
        Me.cDatum_A.Name = "cDatum_A"
        Me.cDatum_A.ReadOnly = True
        '
        'cKommt_A
        '
        Me.cKommt_A.DataPropertyName = "Kommt"
        DataGridViewCellStyle35.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cKommt_A.DefaultCellStyle = DataGridViewCellStyle35
        Me.cKommt_A.HeaderText = "Kommt"
        Me.cKommt_A.Name = "cKommt_A"
        Me.cKommt_A.ReadOnly = True
        '
        'cGeht_A
        '
        Me.cGeht_A.DataPropertyName = "Geht"
        DataGridViewCellStyle36.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cGeht_A.DefaultCellStyle = DataGridViewCellStyle36
        Me.cGeht_A.HeaderText = "Geht"
        Me.cGeht_A.Name = "cGeht_A"
        Me.cGeht_A.ReadOnly = True
        '
        'cKoGe_A
        '
        Me.cKoGe_A.DataPropertyName = "KoGe"
        DataGridViewCellStyle37.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cKoGe_A.DefaultCellStyle = DataGridViewCellStyle37
        Me.cKoGe_A.HeaderText = "KoGe"
        Me.cKoGe_A.Name = "cKoGe_A"
        Me.cKoGe_A.ReadOnly = True
        '
        'cStatus_A
        '
        Me.cStatus_A.DataPropertyName = "Status"
        Me.cStatus_A.HeaderText = "StatusEnum"
        Me.cStatus_A.Name = "cStatus_A"
        Me.cStatus_A.Visible = False
        '
        'cStatusFull_A
        '
        Me.cStatusFull_A.DataPropertyName = "StatusFull"
        DataGridViewCellStyle38.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cStatusFull_A.DefaultCellStyle = DataGridViewCellStyle38
        Me.cStatusFull_A.HeaderText = "Status"
        Me.cStatusFull_A.Name = "cStatusFull_A"
        Me.cStatusFull_A.ReadOnly = True
        '
        'cAktion_A
        '
        Me.cAktion_A.DataPropertyName = "Selected"
        Me.cAktion_A.FalseValue = "False"
        Me.cAktion_A.HeaderText = "Aktion"
        Me.cAktion_A.Name = "cAktion_A"
        Me.cAktion_A.TrueValue = "True"
        '
        'tsAnomalies
        '
        Me.tsAnomalies.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.tsAnomalies.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsAnomalies.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdDelete_A, Me.tscmdEdit_A, Me.ToolStripSeparator3, Me.miCheckMenuA, Me.mickShowAnomaliesToday})
        Me.tsAnomalies.Location = New System.Drawing.Point(0, 0)
        Me.tsAnomalies.Name = "tsAnomalies"
        Me.tsAnomalies.Size = New System.Drawing.Size(1299, 25)
        Me.tsAnomalies.TabIndex = 1
        Me.tsAnomalies.Text = "ToolStrip1"
        '
        'tscmdDelete_A
        '
        Me.tscmdDelete_A.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdDelete_A.Image = My.Resources.ApoM_Icons.cancel
        Me.tscmdDelete_A.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDelete_A.Name = "tscmdDelete_A"
        Me.tscmdDelete_A.Size = New System.Drawing.Size(79, 22)
        Me.tscmdDelete_A.Text = "&Löschen"
        '
        'tscmdEdit_A
        '
        Me.tscmdEdit_A.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdEdit_A.Image = My.Resources.ApoM_Icons.edit
        Me.tscmdEdit_A.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdEdit_A.Name = "tscmdEdit_A"
        Me.tscmdEdit_A.Size = New System.Drawing.Size(122, 22)
        Me.tscmdEdit_A.Text = "&Tag bearbeiten"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'miCheckMenuA
        '
        Me.miCheckMenuA.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.miCheckMenuA.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCheckAllA, Me.miUncheckAllA, Me.ToolStripSeparator6, Me.miCheckSelectedA, Me.miUncheckSelectedA})
        Me.miCheckMenuA.Image = My.Resources.ApoM_Icons.format_list_bullets
        Me.miCheckMenuA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miCheckMenuA.Name = "miCheckMenuA"
        Me.miCheckMenuA.Size = New System.Drawing.Size(107, 22)
        Me.miCheckMenuA.Text = "Selektieren"
        '
        'miCheckAllA
        '
        Me.miCheckAllA.Image = My.Resources.Resources.CheckedTrue
        Me.miCheckAllA.Name = "miCheckAllA"
        Me.miCheckAllA.Size = New System.Drawing.Size(203, 22)
        Me.miCheckAllA.Text = "Alle anhaken"
        '
        'miUncheckAllA
        '
        Me.miUncheckAllA.Image = My.Resources.Resources.CheckedFalse
        Me.miUncheckAllA.Name = "miUncheckAllA"
        Me.miUncheckAllA.Size = New System.Drawing.Size(203, 22)
        Me.miUncheckAllA.Text = "Alle abhaken"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(200, 6)
        '
        'miCheckSelectedA
        '
        Me.miCheckSelectedA.Image = My.Resources.Resources.CheckedTrue
        Me.miCheckSelectedA.Name = "miCheckSelectedA"
        Me.miCheckSelectedA.Size = New System.Drawing.Size(203, 22)
        Me.miCheckSelectedA.Text = "Markierung anhaken"
        '
        'miUncheckSelectedA
        '
        Me.miUncheckSelectedA.Image = My.Resources.Resources.CheckedFalse
        Me.miUncheckSelectedA.Name = "miUncheckSelectedA"
        Me.miUncheckSelectedA.Size = New System.Drawing.Size(203, 22)
        Me.miUncheckSelectedA.Text = "Markierung abhaken"
        '
        'mickShowAnomaliesToday
        '
        Me.mickShowAnomaliesToday.CheckOnClick = True
        Me.mickShowAnomaliesToday.Image = My.Resources.Resources.CheckedFalse
        Me.mickShowAnomaliesToday.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mickShowAnomaliesToday.Name = "mickShowAnomaliesToday"
        Me.mickShowAnomaliesToday.Size = New System.Drawing.Size(207, 22)
        Me.mickShowAnomaliesToday.Text = "Heutige Anomalien anzeigen"
        '
        'tUnallocated
        '
        Me.tUnallocated.Controls.Add(Me.dgUnallocated)
        Me.tUnallocated.Controls.Add(Me.tsUnallocated)
        Me.tUnallocated.Location = New System.Drawing.Point(4, 23)
        Me.tUnallocated.Name = "tUnallocated"
        Me.tUnallocated.Size = New System.Drawing.Size(1299, 565)
        Me.tUnallocated.TabIndex = 2
        Me.tUnallocated.Text = "Unzugeordnet"
        Me.tUnallocated.UseVisualStyleBackColor = True
        '
        'dgUnallocated
        '
        Me.dgUnallocated.AllowUserToAddRows = False
        Me.dgUnallocated.AllowUserToDeleteRows = False
        Me.dgUnallocated.AllowUserToResizeRows = False
        Me.dgUnallocated.BackgroundColor = System.Drawing.Color.MistyRose
        Me.dgUnallocated.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgUnallocated.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cExterneMaIdUnallocated, Me.cZeitstempelUnallocated, Me.cKoGeUnallocated, Me.cStatusUnallocated})
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle39.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle39.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle39.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle39.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle39.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle39.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgUnallocated.DefaultCellStyle = DataGridViewCellStyle39
        Me.dgUnallocated.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgUnallocated.Location = New System.Drawing.Point(0, 25)
        Me.dgUnallocated.Margin = New System.Windows.Forms.Padding(0)
        Me.dgUnallocated.Name = "dgUnallocated"
        Me.dgUnallocated.ReadOnly = True
        Me.dgUnallocated.RowHeadersWidth = 25
        Me.dgUnallocated.Size = New System.Drawing.Size(1299, 540)
        Me.dgUnallocated.TabIndex = 6
        '
        'cExterneMaIdUnallocated
        '
        Me.cExterneMaIdUnallocated.DataPropertyName = "ExterneMaId"
        Me.cExterneMaIdUnallocated.HeaderText = "ExterneMaId"
        Me.cExterneMaIdUnallocated.Name = "cExterneMaIdUnallocated"
        Me.cExterneMaIdUnallocated.ReadOnly = True
        '
        'cZeitstempelUnallocated
        '
        Me.cZeitstempelUnallocated.DataPropertyName = "Zeitstempel"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cZeitstempelUnallocated.DefaultCellStyle = DataGridViewCellStyle40
        Me.cZeitstempelUnallocated.HeaderText = "Zeitstempel"
        Me.cZeitstempelUnallocated.Name = "cZeitstempelUnallocated"
        Me.cZeitstempelUnallocated.ReadOnly = True
        '
        'cKoGeUnallocated
        '
        Me.cKoGeUnallocated.DataPropertyName = "KoGe"
        Me.cKoGeUnallocated.HeaderText = "Kommt/Geht"
        Me.cKoGeUnallocated.Name = "cKoGeUnallocated"
        Me.cKoGeUnallocated.ReadOnly = True
        '
        'cStatusUnallocated
        '
        Me.cStatusUnallocated.DataPropertyName = "Status"
        Me.cStatusUnallocated.HeaderText = "Status"
        Me.cStatusUnallocated.Name = "cStatusUnallocated"
        Me.cStatusUnallocated.ReadOnly = True
        '
        'tsUnallocated
        '
        Me.tsUnallocated.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.tsUnallocated.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsUnallocated.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdDelUnallocated})
        Me.tsUnallocated.Location = New System.Drawing.Point(0, 0)
        Me.tsUnallocated.Name = "tsUnallocated"
        Me.tsUnallocated.Size = New System.Drawing.Size(1299, 25)
        Me.tsUnallocated.TabIndex = 2
        Me.tsUnallocated.Text = "ToolStrip2"
        '
        'tscmdDelUnallocated
        '
        Me.tscmdDelUnallocated.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdDelUnallocated.Image = My.Resources.ApoM_Icons.cancel
        Me.tscmdDelUnallocated.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDelUnallocated.Name = "tscmdDelUnallocated"
        Me.tscmdDelUnallocated.Size = New System.Drawing.Size(101, 22)
        Me.tscmdDelUnallocated.Text = "&Alle löschen"
        '
        'lblDatenimport
        '
        Me.lblDatenimport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDatenimport.Font = New System.Drawing.Font("Verdana", 16.0!)
        Me.lblDatenimport.Location = New System.Drawing.Point(3, 30)
        Me.lblDatenimport.Name = "lblDatenimport"
        Me.lblDatenimport.Size = New System.Drawing.Size(1307, 631)
        Me.lblDatenimport.TabIndex = 89
        Me.lblDatenimport.Text = "Daten werden importiert..."
        Me.lblDatenimport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmEchtzeitverwaltung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1313, 664)
        Me.Controls.Add(Me.tcMain)
        Me.Controls.Add(Me.tsHeader)
        Me.Controls.Add(Me.lblDatenimport)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.CHRONOS
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.appointments_new
        Me.Margin = New System.Windows.Forms.Padding(3)
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(67, 54)
        Me.Name = "frmEchtzeitverwaltung"
        Me.Text = "Echtzeitverwaltung"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.lblDatenimport, 0)
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.tcMain, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.tcMain.ResumeLayout(False)
        Me.tImport.ResumeLayout(False)
        Me.scImport.Panel1.ResumeLayout(False)
        Me.scImport.Panel1.PerformLayout()
        Me.scImport.Panel2.ResumeLayout(False)
        Me.scImport.Panel2.PerformLayout()
        CType(Me.scImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scImport.ResumeLayout(False)
        CType(Me.dgImportFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsImportFilter.ResumeLayout(False)
        Me.tsImportFilter.PerformLayout()
        CType(Me.dgImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsImport.ResumeLayout(False)
        Me.tsImport.PerformLayout()
        Me.tAnomalies.ResumeLayout(False)
        Me.scAnomalies.Panel1.ResumeLayout(False)
        Me.scAnomalies.Panel1.PerformLayout()
        CType(Me.scAnomalies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scAnomalies.ResumeLayout(False)
        CType(Me.dgAnomalies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsAnomalies.ResumeLayout(False)
        Me.tsAnomalies.PerformLayout()
        Me.tUnallocated.ResumeLayout(False)
        Me.tUnallocated.PerformLayout()
        CType(Me.dgUnallocated, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsUnallocated.ResumeLayout(False)
        Me.tsUnallocated.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
