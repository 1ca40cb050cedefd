Partial Class frmDienstplanV2
    Inherits ATFormEx

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDienstplanV2))
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cbUnit = New System.Windows.Forms.ComboBox()
        Me.lblUnit = New System.Windows.Forms.Label()
        Me.dgDienstplan = New System.Windows.Forms.DataGridView()
        Me.ttLabel = New System.Windows.Forms.ToolTip(Me.components)
        Me.pDienstplan = New Chronos.PanelX()
        Me.picAtLoading = New System.Windows.Forms.PictureBox()
        Me.dgSumFilter = New Chronos.DataGridViewX()
        Me.cSumCheckbox = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cSumText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSumHidden = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pDetails = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblDetail_GrundName = New System.Windows.Forms.Label()
        Me.picDetail_Foto = New System.Windows.Forms.PictureBox()
        Me.lblDetail_Zeit = New System.Windows.Forms.Label()
        Me.lblDetail_MAName = New System.Windows.Forms.Label()
        Me.lblDetail_Funktion = New System.Windows.Forms.Label()
        Me.lblDetailinformationen = New System.Windows.Forms.Label()
        Me.tlpHead = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpZoom = New System.Windows.Forms.TableLayoutPanel()
        Me.lblZoom = New System.Windows.Forms.Label()
        Me.ZoomControl = New System.Windows.Forms.TrackBar()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblSplitter1 = New System.Windows.Forms.Label()
        Me.cmdSumFilterItems = New System.Windows.Forms.Button()
        Me.lblUserFilter = New System.Windows.Forms.Label()
        Me.lblFuncFilter = New System.Windows.Forms.Label()
        Me.cmdEditGroups = New System.Windows.Forms.Button()
        Me.ccbDepartmentFilter = New Chronos.CheckedComboBox()
        Me.ccbFunctionFilter = New Chronos.CheckedComboBox()
        Me.mgsGroups = New Chronos.MemberGroupSelector()
        Me.lblFiltern = New System.Windows.Forms.Label()
        Me.lblDeptFilter = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblSplitter0 = New System.Windows.Forms.Label()
        Me.lblSplitter2 = New System.Windows.Forms.Label()
        Me.lblAllgemein = New System.Windows.Forms.Label()
        Me.cbColor = New System.Windows.Forms.ComboBox()
        Me.cbSort = New System.Windows.Forms.ComboBox()
        Me.lblSort = New System.Windows.Forms.Label()
        Me.lblColor = New System.Windows.Forms.Label()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiOptionen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miEchtzeit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickShowEchtzeitStatus = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEchtzeitSplitter = New System.Windows.Forms.ToolStripSeparator()
        Me.mickAbsenceLetter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickShortNames = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickShowForeignJobs = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickFarbverlauf = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickMemberLetter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickNachtdienst = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickNachtdienstDienste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickNachtdienstNextDay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickMemos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickMemosForeColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickFuncSum = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickFilEmptyWithZeros = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickJobSum = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickSumSplit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickShowTurnusOnAbsence = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickShowPlannedAbsences = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCellDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCellDetailsOpt1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCellDetailsOpt2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCellHighlight = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCellHighlightOff = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCellHighlightRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.miCellHighlightCol = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAutoCheckDR = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSplitShowDepartment = New System.Windows.Forms.ToolStripSeparator()
        Me.miShowDepartment = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowFunction = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowSumHours = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miZeitbereich = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDayNoonEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsdpPeriod = New DRATEREX.DateRangeSelectorItem()
        Me.cmdKWBack = New System.Windows.Forms.ToolStripButton()
        Me.lblKW = New System.Windows.Forms.ToolStripLabel()
        Me.cmdKWForward = New System.Windows.Forms.ToolStripButton()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdPrintExact = New System.Windows.Forms.ToolStripButton()
        Me.miExport = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miExportCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdAZCheck = New System.Windows.Forms.ToolStripButton()
        Me.tscmdActivatePlannerDisplay = New System.Windows.Forms.ToolStripButton()
        Me.ssFooter = New System.Windows.Forms.StatusStrip()
        Me.mipbState = New System.Windows.Forms.ToolStripProgressBar()
        Me.miState = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblPlannerInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmDatagrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.miMAInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNoEditRights = New System.Windows.Forms.ToolStripMenuItem()
        Me.miZeitsaldo = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAZCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSetNachtdienst = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEditFees = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSplitAbsence = New System.Windows.Forms.ToolStripSeparator()
        Me.miNewVacFromCells = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEditVac = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDelVac = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPlanVac = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSplitDevOnce = New System.Windows.Forms.ToolStripSeparator()
        Me.miPlanTurAbw = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDelTurAbw = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSplitDevRep = New System.Windows.Forms.ToolStripSeparator()
        Me.miPlanZylTurAbw = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDelZylTurAbw = New System.Windows.Forms.ToolStripMenuItem()
        Me.tReloadForm = New System.Windows.Forms.Timer(Me.components)
        Me.tlpPresentationModeHeader = New System.Windows.Forms.TableLayoutPanel()
        Me.tsPlannerDisplayMenu = New System.Windows.Forms.ToolStrip()
        Me.tscmdBurgermenu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miDeactivatePlannerDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.miToggleRefreshProgressbar = New System.Windows.Forms.ToolStripMenuItem()
        Me.miAutoResizePlannerDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.miToggleTouchButtons = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.miZoomIn = New System.Windows.Forms.ToolStripMenuItem()
        Me.miZoomOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.miResetZoom = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblPresentationModeTimeFrame = New System.Windows.Forms.Label()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.tsDienstplanDisplay = New System.Windows.Forms.ToolStrip()
        Me.cmdDisplayKWBack = New System.Windows.Forms.ToolStripButton()
        Me.lblPresentationModeHeaderLabel = New System.Windows.Forms.ToolStripLabel()
        Me.cmdDisplayKWForward = New System.Windows.Forms.ToolStripButton()
        Me.ssPresentationsFooter = New System.Windows.Forms.StatusStrip()
        Me.tspbReloadForm = New System.Windows.Forms.ToolStripProgressBar()
        CType(Me.dgDienstplan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pDienstplan.SuspendLayout()
        CType(Me.picAtLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSumFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pDetails.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.picDetail_Foto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpHead.SuspendLayout()
        Me.tlpZoom.SuspendLayout()
        CType(Me.ZoomControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.tsHeader.SuspendLayout()
        Me.ssFooter.SuspendLayout()
        Me.cmDatagrid.SuspendLayout()
        Me.tlpPresentationModeHeader.SuspendLayout()
        Me.tsPlannerDisplayMenu.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsDienstplanDisplay.SuspendLayout()
        Me.ssPresentationsFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbUnit
        '
        Me.cbUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUnit.FormattingEnabled = True
        Me.cbUnit.Items.AddRange(New Object() {"Stunde", "Tag"})
        Me.cbUnit.Location = New System.Drawing.Point(200, 0)
        Me.cbUnit.Margin = New System.Windows.Forms.Padding(3, 0, 3, 2)
        Me.cbUnit.Name = "cbUnit"
        Me.cbUnit.Size = New System.Drawing.Size(134, 22)
        Me.cbUnit.TabIndex = 0
        '
        'lblUnit
        '
        Me.lblUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblUnit.AutoSize = True
        Me.lblUnit.Location = New System.Drawing.Point(109, 5)
        Me.lblUnit.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lblUnit.Name = "lblUnit"
        Me.lblUnit.Size = New System.Drawing.Size(50, 14)
        Me.lblUnit.TabIndex = 1
        Me.lblUnit.Text = "Einheit"
        '
        'dgDienstplan
        '
        Me.dgDienstplan.AllowUserToAddRows = False
        Me.dgDienstplan.AllowUserToDeleteRows = False
        Me.dgDienstplan.AllowUserToResizeColumns = False
        Me.dgDienstplan.AllowUserToResizeRows = False
        Me.dgDienstplan.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgDienstplan.BackgroundColor = System.Drawing.Color.White
        Me.dgDienstplan.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.BottomLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDienstplan.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgDienstplan.ColumnHeadersHeight = 55
        Me.dgDienstplan.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDienstplan.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgDienstplan.GridColor = System.Drawing.Color.LightBlue
        Me.dgDienstplan.Location = New System.Drawing.Point(0, 0)
        Me.dgDienstplan.Name = "dgDienstplan"
        Me.dgDienstplan.ReadOnly = True
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgDienstplan.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgDienstplan.RowHeadersWidth = 7
        Me.dgDienstplan.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgDienstplan.ShowCellToolTips = False
        Me.dgDienstplan.Size = New System.Drawing.Size(1332, 327)
        Me.dgDienstplan.TabIndex = 2
        '
        'pDienstplan
        '
        Me.pDienstplan.AutoScroll = True
        Me.pDienstplan.Controls.Add(Me.dgDienstplan)
        Me.pDienstplan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pDienstplan.Location = New System.Drawing.Point(3, 235)
        Me.pDienstplan.Margin = New System.Windows.Forms.Padding(0)
        Me.pDienstplan.Name = "pDienstplan"
        Me.pDienstplan.Size = New System.Drawing.Size(1332, 327)
        Me.pDienstplan.TabIndex = 300
        '
        'picAtLoading
        '
        Me.picAtLoading.Image = CType(resources.GetObject("picAtLoading.Image"), System.Drawing.Image)
        Me.picAtLoading.Location = New System.Drawing.Point(643, 445)
        Me.picAtLoading.Name = "picAtLoading"
        Me.picAtLoading.Size = New System.Drawing.Size(30, 30)
        Me.picAtLoading.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picAtLoading.TabIndex = 3
        Me.picAtLoading.TabStop = False
        Me.picAtLoading.Visible = False
        '
        'dgSumFilter
        '
        Me.dgSumFilter.AllowUserToAddRows = False
        Me.dgSumFilter.AllowUserToDeleteRows = False
        Me.dgSumFilter.AllowUserToResizeColumns = False
        Me.dgSumFilter.AllowUserToResizeRows = False
        Me.dgSumFilter.BackgroundColor = System.Drawing.Color.White
        Me.dgSumFilter.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgSumFilter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgSumFilter.ColumnHeadersVisible = False
        Me.dgSumFilter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cSumCheckbox, Me.cSumText, Me.cSumHidden})
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgSumFilter.DefaultCellStyle = DataGridViewCellStyle10
        Me.dgSumFilter.HighlightColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgSumFilter.HighlightIgnoreCols = Nothing
        Me.dgSumFilter.HighlightMode = Chronos.DataGridViewX.HighlightModes.FullRow
        Me.dgSumFilter.HighlightOnMouseOver = True
        Me.dgSumFilter.Location = New System.Drawing.Point(724, 92)
        Me.dgSumFilter.Name = "dgSumFilter"
        Me.dgSumFilter.RowHeadersVisible = False
        Me.dgSumFilter.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgSumFilter.Size = New System.Drawing.Size(191, 196)
        Me.dgSumFilter.TabIndex = 302
        Me.dgSumFilter.Visible = False
        '
        'cSumCheckbox
        '
        Me.cSumCheckbox.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cSumCheckbox.DataPropertyName = "Filtered"
        Me.cSumCheckbox.FalseValue = "False"
        Me.cSumCheckbox.HeaderText = ""
        Me.cSumCheckbox.Name = "cSumCheckbox"
        Me.cSumCheckbox.TrueValue = "True"
        Me.cSumCheckbox.Width = 5
        '
        'cSumText
        '
        Me.cSumText.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cSumText.DataPropertyName = "NameFormatted"
        Me.cSumText.HeaderText = "Summen"
        Me.cSumText.Name = "cSumText"
        Me.cSumText.ReadOnly = True
        Me.cSumText.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cSumText.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cSumHidden
        '
        Me.cSumHidden.DataPropertyName = "Hidden"
        Me.cSumHidden.HeaderText = "Hidden"
        Me.cSumHidden.Name = "cSumHidden"
        Me.cSumHidden.ReadOnly = True
        Me.cSumHidden.Visible = False
        '
        'pDetails
        '
        Me.pDetails.AutoSize = True
        Me.pDetails.BackColor = System.Drawing.Color.White
        Me.pDetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pDetails.Controls.Add(Me.TableLayoutPanel4)
        Me.pDetails.Dock = System.Windows.Forms.DockStyle.Right
        Me.pDetails.Location = New System.Drawing.Point(1088, 0)
        Me.pDetails.Margin = New System.Windows.Forms.Padding(0)
        Me.pDetails.Name = "pDetails"
        Me.tlpHead.SetRowSpan(Me.pDetails, 2)
        Me.pDetails.Size = New System.Drawing.Size(244, 80)
        Me.pDetails.TabIndex = 0
        Me.pDetails.Visible = False
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.AutoSize = True
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel4.Controls.Add(Me.lblDetail_GrundName, 1, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.picDetail_Foto, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.lblDetail_Zeit, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.lblDetail_MAName, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.lblDetail_Funktion, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.lblDetailinformationen, 1, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 5
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(242, 78)
        Me.TableLayoutPanel4.TabIndex = 4
        '
        'lblDetail_GrundName
        '
        Me.lblDetail_GrundName.AutoSize = True
        Me.lblDetail_GrundName.ForeColor = System.Drawing.Color.Red
        Me.lblDetail_GrundName.Location = New System.Drawing.Point(65, 60)
        Me.lblDetail_GrundName.Name = "lblDetail_GrundName"
        Me.lblDetail_GrundName.Size = New System.Drawing.Size(174, 14)
        Me.lblDetail_GrundName.TabIndex = 4
        Me.lblDetail_GrundName.Text = "Abwesenheits-Grundname"
        Me.lblDetail_GrundName.Visible = False
        '
        'picDetail_Foto
        '
        Me.picDetail_Foto.Image = My.Resources.Resources.nouser
        Me.picDetail_Foto.Location = New System.Drawing.Point(3, 3)
        Me.picDetail_Foto.Name = "picDetail_Foto"
        Me.TableLayoutPanel4.SetRowSpan(Me.picDetail_Foto, 5)
        Me.picDetail_Foto.Size = New System.Drawing.Size(56, 74)
        Me.picDetail_Foto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picDetail_Foto.TabIndex = 19
        Me.picDetail_Foto.TabStop = False
        '
        'lblDetail_Zeit
        '
        Me.lblDetail_Zeit.AutoSize = True
        Me.lblDetail_Zeit.Location = New System.Drawing.Point(65, 46)
        Me.lblDetail_Zeit.Name = "lblDetail_Zeit"
        Me.lblDetail_Zeit.Size = New System.Drawing.Size(73, 14)
        Me.lblDetail_Zeit.TabIndex = 2
        Me.lblDetail_Zeit.Text = "Zeitdetails"
        '
        'lblDetail_MAName
        '
        Me.lblDetail_MAName.AutoSize = True
        Me.lblDetail_MAName.Font = New System.Drawing.Font("Verdana", 11.0!)
        Me.lblDetail_MAName.Location = New System.Drawing.Point(65, 14)
        Me.lblDetail_MAName.Name = "lblDetail_MAName"
        Me.lblDetail_MAName.Size = New System.Drawing.Size(129, 18)
        Me.lblDetail_MAName.TabIndex = 0
        Me.lblDetail_MAName.Text = "Mitarbeitername"
        '
        'lblDetail_Funktion
        '
        Me.lblDetail_Funktion.AutoSize = True
        Me.lblDetail_Funktion.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.lblDetail_Funktion.Location = New System.Drawing.Point(65, 32)
        Me.lblDetail_Funktion.Name = "lblDetail_Funktion"
        Me.lblDetail_Funktion.Size = New System.Drawing.Size(133, 14)
        Me.lblDetail_Funktion.TabIndex = 1
        Me.lblDetail_Funktion.Text = "Funktion - Abteilung"
        '
        'lblDetailinformationen
        '
        Me.lblDetailinformationen.AutoSize = True
        Me.lblDetailinformationen.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDetailinformationen.Location = New System.Drawing.Point(65, 0)
        Me.lblDetailinformationen.Name = "lblDetailinformationen"
        Me.lblDetailinformationen.Size = New System.Drawing.Size(138, 14)
        Me.lblDetailinformationen.TabIndex = 3
        Me.lblDetailinformationen.Text = "Detailinformationen"
        '
        'tlpHead
        '
        Me.tlpHead.AutoSize = True
        Me.tlpHead.ColumnCount = 4
        Me.tlpHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpHead.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpHead.Controls.Add(Me.tlpZoom, 2, 0)
        Me.tlpHead.Controls.Add(Me.TableLayoutPanel3, 1, 0)
        Me.tlpHead.Controls.Add(Me.TableLayoutPanel2, 0, 0)
        Me.tlpHead.Controls.Add(Me.pDetails, 3, 0)
        Me.tlpHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpHead.Location = New System.Drawing.Point(3, 69)
        Me.tlpHead.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpHead.Name = "tlpHead"
        Me.tlpHead.RowCount = 2
        Me.tlpHead.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHead.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHead.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpHead.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpHead.Size = New System.Drawing.Size(1332, 80)
        Me.tlpHead.TabIndex = 89
        '
        'tlpZoom
        '
        Me.tlpZoom.AutoSize = True
        Me.tlpZoom.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpZoom.ColumnCount = 2
        Me.tlpZoom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpZoom.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpZoom.Controls.Add(Me.lblZoom, 0, 0)
        Me.tlpZoom.Controls.Add(Me.ZoomControl, 1, 0)
        Me.tlpZoom.Dock = System.Windows.Forms.DockStyle.Left
        Me.tlpZoom.Location = New System.Drawing.Point(855, 3)
        Me.tlpZoom.Name = "tlpZoom"
        Me.tlpZoom.RowCount = 1
        Me.tlpZoom.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpZoom.Size = New System.Drawing.Size(154, 74)
        Me.tlpZoom.TabIndex = 306
        '
        'lblZoom
        '
        Me.lblZoom.AutoSize = True
        Me.lblZoom.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblZoom.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblZoom.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZoom.Location = New System.Drawing.Point(3, 0)
        Me.lblZoom.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblZoom.MinimumSize = New System.Drawing.Size(100, 0)
        Me.lblZoom.Name = "lblZoom"
        Me.lblZoom.Size = New System.Drawing.Size(100, 74)
        Me.lblZoom.TabIndex = 306
        Me.lblZoom.Text = "Zoom"
        Me.lblZoom.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ZoomControl
        '
        Me.ZoomControl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.ZoomControl.LargeChange = 10
        Me.ZoomControl.Location = New System.Drawing.Point(106, 3)
        Me.ZoomControl.Maximum = 200
        Me.ZoomControl.Minimum = 50
        Me.ZoomControl.Name = "ZoomControl"
        Me.ZoomControl.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.ZoomControl.Size = New System.Drawing.Size(45, 68)
        Me.ZoomControl.TabIndex = 302
        Me.ZoomControl.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.ZoomControl.Value = 100
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel3.ColumnCount = 6
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.Controls.Add(Me.lblSplitter1, 5, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cmdSumFilterItems, 4, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lblUserFilter, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lblFuncFilter, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.cmdEditGroups, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.ccbDepartmentFilter, 2, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.ccbFunctionFilter, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.mgsGroups, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lblFiltern, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lblDeptFilter, 1, 2)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(342, 0)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(510, 80)
        Me.TableLayoutPanel3.TabIndex = 301
        '
        'lblSplitter1
        '
        Me.lblSplitter1.BackColor = System.Drawing.Color.Black
        Me.lblSplitter1.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSplitter1.Location = New System.Drawing.Point(508, 0)
        Me.lblSplitter1.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblSplitter1.MinimumSize = New System.Drawing.Size(1, 0)
        Me.lblSplitter1.Name = "lblSplitter1"
        Me.TableLayoutPanel3.SetRowSpan(Me.lblSplitter1, 3)
        Me.lblSplitter1.Size = New System.Drawing.Size(1, 80)
        Me.lblSplitter1.TabIndex = 303
        '
        'cmdSumFilterItems
        '
        Me.cmdSumFilterItems.Location = New System.Drawing.Point(378, 0)
        Me.cmdSumFilterItems.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.cmdSumFilterItems.Name = "cmdSumFilterItems"
        Me.cmdSumFilterItems.Size = New System.Drawing.Size(126, 24)
        Me.cmdSumFilterItems.TabIndex = 301
        Me.cmdSumFilterItems.Text = "Summen filtern"
        Me.cmdSumFilterItems.UseVisualStyleBackColor = True
        '
        'lblUserFilter
        '
        Me.lblUserFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblUserFilter.AutoSize = True
        Me.lblUserFilter.Location = New System.Drawing.Point(106, 5)
        Me.lblUserFilter.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lblUserFilter.Name = "lblUserFilter"
        Me.lblUserFilter.Size = New System.Drawing.Size(53, 14)
        Me.lblUserFilter.TabIndex = 90
        Me.lblUserFilter.Text = "Gruppe"
        '
        'lblFuncFilter
        '
        Me.lblFuncFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFuncFilter.AutoSize = True
        Me.lblFuncFilter.Location = New System.Drawing.Point(106, 33)
        Me.lblFuncFilter.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lblFuncFilter.Name = "lblFuncFilter"
        Me.lblFuncFilter.Size = New System.Drawing.Size(61, 14)
        Me.lblFuncFilter.TabIndex = 85
        Me.lblFuncFilter.Text = "Funktion"
        '
        'cmdEditGroups
        '
        Me.cmdEditGroups.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdEditGroups.Location = New System.Drawing.Point(338, 0)
        Me.cmdEditGroups.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.cmdEditGroups.Name = "cmdEditGroups"
        Me.cmdEditGroups.Size = New System.Drawing.Size(34, 24)
        Me.cmdEditGroups.TabIndex = 210
        Me.cmdEditGroups.Text = "..."
        Me.cmdEditGroups.UseVisualStyleBackColor = True
        Me.cmdEditGroups.Visible = False
        '
        'ccbDepartmentFilter
        '
        Me.ccbDepartmentFilter.CheckOnClick = True
        Me.TableLayoutPanel3.SetColumnSpan(Me.ccbDepartmentFilter, 2)
        Me.ccbDepartmentFilter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ccbDepartmentFilter.DropDownHeight = 1
        Me.ccbDepartmentFilter.FilterColumnName = Nothing
        Me.ccbDepartmentFilter.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ccbDepartmentFilter.FormattingEnabled = True
        Me.ccbDepartmentFilter.IntegralHeight = False
        Me.ccbDepartmentFilter.Location = New System.Drawing.Point(178, 55)
        Me.ccbDepartmentFilter.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.ccbDepartmentFilter.Name = "ccbDepartmentFilter"
        Me.ccbDepartmentFilter.Size = New System.Drawing.Size(160, 23)
        Me.ccbDepartmentFilter.TabIndex = 110
        Me.ccbDepartmentFilter.ValueSeparator = ", "
        Me.ccbDepartmentFilter.Visible = False
        '
        'ccbFunctionFilter
        '
        Me.ccbFunctionFilter.CheckOnClick = True
        Me.TableLayoutPanel3.SetColumnSpan(Me.ccbFunctionFilter, 2)
        Me.ccbFunctionFilter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ccbFunctionFilter.DropDownHeight = 1
        Me.ccbFunctionFilter.FilterColumnName = Nothing
        Me.ccbFunctionFilter.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ccbFunctionFilter.FormattingEnabled = True
        Me.ccbFunctionFilter.IntegralHeight = False
        Me.ccbFunctionFilter.Location = New System.Drawing.Point(178, 27)
        Me.ccbFunctionFilter.Margin = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.ccbFunctionFilter.Name = "ccbFunctionFilter"
        Me.ccbFunctionFilter.Size = New System.Drawing.Size(160, 23)
        Me.ccbFunctionFilter.TabIndex = 100
        Me.ccbFunctionFilter.ValueSeparator = ", "
        '
        'mgsGroups
        '
        Me.mgsGroups.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.mgsGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mgsGroups.FormattingEnabled = True
        Me.mgsGroups.Location = New System.Drawing.Point(178, 0)
        Me.mgsGroups.Margin = New System.Windows.Forms.Padding(3, 0, 0, 2)
        Me.mgsGroups.Name = "mgsGroups"
        Me.mgsGroups.ReadOnly = False
        Me.mgsGroups.Size = New System.Drawing.Size(160, 22)
        Me.mgsGroups.TabIndex = 200
        '
        'lblFiltern
        '
        Me.lblFiltern.AutoSize = True
        Me.lblFiltern.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblFiltern.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFiltern.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFiltern.Location = New System.Drawing.Point(3, 0)
        Me.lblFiltern.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblFiltern.MinimumSize = New System.Drawing.Size(100, 0)
        Me.lblFiltern.Name = "lblFiltern"
        Me.TableLayoutPanel3.SetRowSpan(Me.lblFiltern, 3)
        Me.lblFiltern.Size = New System.Drawing.Size(100, 80)
        Me.lblFiltern.TabIndex = 92
        Me.lblFiltern.Text = "Filtern"
        Me.lblFiltern.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDeptFilter
        '
        Me.lblDeptFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDeptFilter.AutoSize = True
        Me.lblDeptFilter.Location = New System.Drawing.Point(106, 61)
        Me.lblDeptFilter.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lblDeptFilter.Name = "lblDeptFilter"
        Me.lblDeptFilter.Size = New System.Drawing.Size(66, 14)
        Me.lblDeptFilter.TabIndex = 90
        Me.lblDeptFilter.Text = "Abteilung"
        Me.lblDeptFilter.Visible = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lblSplitter0, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblSplitter2, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblAllgemein, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblUnit, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cbColor, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.cbSort, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cbUnit, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblSort, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblColor, 2, 2)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(342, 80)
        Me.TableLayoutPanel2.TabIndex = 4
        '
        'lblSplitter0
        '
        Me.lblSplitter0.BackColor = System.Drawing.Color.Black
        Me.lblSplitter0.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSplitter0.Location = New System.Drawing.Point(1, 0)
        Me.lblSplitter0.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblSplitter0.MinimumSize = New System.Drawing.Size(1, 0)
        Me.lblSplitter0.Name = "lblSplitter0"
        Me.TableLayoutPanel2.SetRowSpan(Me.lblSplitter0, 3)
        Me.lblSplitter0.Size = New System.Drawing.Size(1, 80)
        Me.lblSplitter0.TabIndex = 305
        '
        'lblSplitter2
        '
        Me.lblSplitter2.BackColor = System.Drawing.Color.Black
        Me.lblSplitter2.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSplitter2.Location = New System.Drawing.Point(338, 0)
        Me.lblSplitter2.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblSplitter2.MinimumSize = New System.Drawing.Size(1, 0)
        Me.lblSplitter2.Name = "lblSplitter2"
        Me.TableLayoutPanel2.SetRowSpan(Me.lblSplitter2, 3)
        Me.lblSplitter2.Size = New System.Drawing.Size(1, 80)
        Me.lblSplitter2.TabIndex = 304
        '
        'lblAllgemein
        '
        Me.lblAllgemein.AutoSize = True
        Me.lblAllgemein.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblAllgemein.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAllgemein.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAllgemein.Location = New System.Drawing.Point(6, 0)
        Me.lblAllgemein.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblAllgemein.MinimumSize = New System.Drawing.Size(100, 0)
        Me.lblAllgemein.Name = "lblAllgemein"
        Me.TableLayoutPanel2.SetRowSpan(Me.lblAllgemein, 3)
        Me.lblAllgemein.Size = New System.Drawing.Size(100, 80)
        Me.lblAllgemein.TabIndex = 301
        Me.lblAllgemein.Text = "Allgemein"
        Me.lblAllgemein.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbColor
        '
        Me.cbColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbColor.FormattingEnabled = True
        Me.cbColor.Location = New System.Drawing.Point(200, 54)
        Me.cbColor.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.cbColor.Name = "cbColor"
        Me.cbColor.Size = New System.Drawing.Size(134, 22)
        Me.cbColor.TabIndex = 83
        '
        'cbSort
        '
        Me.cbSort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSort.FormattingEnabled = True
        Me.cbSort.Location = New System.Drawing.Point(200, 27)
        Me.cbSort.Margin = New System.Windows.Forms.Padding(3, 3, 3, 2)
        Me.cbSort.Name = "cbSort"
        Me.cbSort.Size = New System.Drawing.Size(134, 22)
        Me.cbSort.TabIndex = 81
        '
        'lblSort
        '
        Me.lblSort.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSort.AutoSize = True
        Me.lblSort.Location = New System.Drawing.Point(109, 32)
        Me.lblSort.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lblSort.Name = "lblSort"
        Me.lblSort.Size = New System.Drawing.Size(73, 14)
        Me.lblSort.TabIndex = 82
        Me.lblSort.Text = "Sortierung"
        '
        'lblColor
        '
        Me.lblColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblColor.AutoSize = True
        Me.lblColor.Location = New System.Drawing.Point(109, 61)
        Me.lblColor.Margin = New System.Windows.Forms.Padding(3, 0, 3, 5)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(85, 14)
        Me.lblColor.TabIndex = 84
        Me.lblColor.Text = "Färben nach"
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblFirmaID, Me.tslblUsername, Me.ToolStripSeparator1, Me.tsmiOptionen, Me.ToolStripSeparator2, Me.tsdpPeriod, Me.cmdKWBack, Me.lblKW, Me.cmdKWForward, Me.tscmdRefresh, Me.ToolStripSeparator3, Me.tscmdPrintExact, Me.miExport, Me.tscmdAZCheck, Me.tscmdActivatePlannerDisplay})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(1332, 39)
        Me.tsHeader.TabIndex = 87
        Me.tsHeader.Text = "ToolStrip1"
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        Me.tslblFirmaID.Size = New System.Drawing.Size(48, 36)
        Me.tslblFirmaID.Text = "BNr"
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(113, 36)
        Me.tslblUsername.Text = "Erika Beispiel"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tsmiOptionen
        '
        Me.tsmiOptionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miEchtzeit, Me.miEchtzeitSplitter, Me.mickAbsenceLetter, Me.mickShortNames, Me.mickShowForeignJobs, Me.mickFarbverlauf, Me.mickMemberLetter, Me.mickNachtdienst, Me.mickNachtdienstDienste, Me.mickNachtdienstNextDay, Me.mickMemos, Me.mickFuncSum, Me.mickJobSum, Me.mickSumSplit, Me.mickShowTurnusOnAbsence, Me.mickShowPlannedAbsences, Me.miCellDetails, Me.miCellHighlight, Me.tsAutoCheckDR, Me.miSplitShowDepartment, Me.miShowDepartment, Me.miShowFunction, Me.miShowSumHours, Me.ToolStripMenuItem1, Me.miZeitbereich, Me.miDayNoonEdit})
        Me.tsmiOptionen.Image = My.Resources.ApoM_Icons.emblem_system
        Me.tsmiOptionen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmiOptionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiOptionen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiOptionen.Name = "tsmiOptionen"
        Me.tsmiOptionen.Size = New System.Drawing.Size(45, 36)
        Me.tsmiOptionen.Text = "&Optionen"
        Me.tsmiOptionen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miEchtzeit
        '
        Me.miEchtzeit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mickShowEchtzeitStatus})
        Me.miEchtzeit.Name = "miEchtzeit"
        Me.miEchtzeit.Size = New System.Drawing.Size(327, 22)
        Me.miEchtzeit.Text = "Echtzeit"
        '
        'mickShowEchtzeitStatus
        '
        Me.mickShowEchtzeitStatus.CheckOnClick = True
        Me.mickShowEchtzeitStatus.Name = "mickShowEchtzeitStatus"
        Me.mickShowEchtzeitStatus.Size = New System.Drawing.Size(710, 22)
        Me.mickShowEchtzeitStatus.Text = "Färbe heute eingebuchte Mitarbeiter (Grün=gekommen, Gelb=gegangen/Pause, Rot=kein" &
    "e Buchung)"
        '
        'miEchtzeitSplitter
        '
        Me.miEchtzeitSplitter.Name = "miEchtzeitSplitter"
        Me.miEchtzeitSplitter.Size = New System.Drawing.Size(324, 6)
        '
        'mickAbsenceLetter
        '
        Me.mickAbsenceLetter.CheckOnClick = True
        Me.mickAbsenceLetter.Name = "mickAbsenceLetter"
        Me.mickAbsenceLetter.Size = New System.Drawing.Size(327, 22)
        Me.mickAbsenceLetter.Text = "Abwesenheitskürzel"
        '
        'mickShortNames
        '
        Me.mickShortNames.CheckOnClick = True
        Me.mickShortNames.Name = "mickShortNames"
        Me.mickShortNames.Size = New System.Drawing.Size(327, 22)
        Me.mickShortNames.Text = "Beschriftung &kürzen"
        '
        'mickShowForeignJobs
        '
        Me.mickShowForeignJobs.CheckOnClick = True
        Me.mickShowForeignJobs.Name = "mickShowForeignJobs"
        Me.mickShowForeignJobs.Size = New System.Drawing.Size(327, 22)
        Me.mickShowForeignJobs.Text = "Dienste in anderen Betrieben anzeigen"
        '
        'mickFarbverlauf
        '
        Me.mickFarbverlauf.Checked = True
        Me.mickFarbverlauf.CheckOnClick = True
        Me.mickFarbverlauf.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mickFarbverlauf.Name = "mickFarbverlauf"
        Me.mickFarbverlauf.Size = New System.Drawing.Size(327, 22)
        Me.mickFarbverlauf.Text = "&Farbverlauf aktivieren"
        '
        'mickMemberLetter
        '
        Me.mickMemberLetter.CheckOnClick = True
        Me.mickMemberLetter.Name = "mickMemberLetter"
        Me.mickMemberLetter.Size = New System.Drawing.Size(327, 22)
        Me.mickMemberLetter.Text = "Mitarbeiterkürzel"
        '
        'mickNachtdienst
        '
        Me.mickNachtdienst.CheckOnClick = True
        Me.mickNachtdienst.Name = "mickNachtdienst"
        Me.mickNachtdienst.Size = New System.Drawing.Size(327, 22)
        Me.mickNachtdienst.Text = "&Nachtdienst Tage anzeigen"
        '
        'mickNachtdienstDienste
        '
        Me.mickNachtdienstDienste.CheckOnClick = True
        Me.mickNachtdienstDienste.Name = "mickNachtdienstDienste"
        Me.mickNachtdienstDienste.Size = New System.Drawing.Size(327, 22)
        Me.mickNachtdienstDienste.Text = "Nachtdienst Dienste anzeigen"
        '
        'mickNachtdienstNextDay
        '
        Me.mickNachtdienstNextDay.CheckOnClick = True
        Me.mickNachtdienstNextDay.Name = "mickNachtdienstNextDay"
        Me.mickNachtdienstNextDay.Size = New System.Drawing.Size(327, 22)
        Me.mickNachtdienstNextDay.Text = "Nachtdienst auch am Folgetag anzeigen"
        '
        'mickMemos
        '
        Me.mickMemos.CheckOnClick = True
        Me.mickMemos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mickMemosForeColor})
        Me.mickMemos.Name = "mickMemos"
        Me.mickMemos.Size = New System.Drawing.Size(327, 22)
        Me.mickMemos.Text = "Notizfelder aktivieren"
        '
        'mickMemosForeColor
        '
        Me.mickMemosForeColor.Name = "mickMemosForeColor"
        Me.mickMemosForeColor.Size = New System.Drawing.Size(195, 22)
        Me.mickMemosForeColor.Text = "Schriftfarbe ändern"
        '
        'mickFuncSum
        '
        Me.mickFuncSum.CheckOnClick = True
        Me.mickFuncSum.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mickFilEmptyWithZeros})
        Me.mickFuncSum.Name = "mickFuncSum"
        Me.mickFuncSum.Size = New System.Drawing.Size(327, 22)
        Me.mickFuncSum.Text = "Summen der Funktionen anzeigen"
        '
        'mickFilEmptyWithZeros
        '
        Me.mickFilEmptyWithZeros.CheckOnClick = True
        Me.mickFilEmptyWithZeros.Name = "mickFilEmptyWithZeros"
        Me.mickFilEmptyWithZeros.Size = New System.Drawing.Size(264, 22)
        Me.mickFilEmptyWithZeros.Text = "Leere Zellen mit Null anzeigen"
        '
        'mickJobSum
        '
        Me.mickJobSum.CheckOnClick = True
        Me.mickJobSum.Name = "mickJobSum"
        Me.mickJobSum.Size = New System.Drawing.Size(327, 22)
        Me.mickJobSum.Text = "Summen der Tätigkeiten anzeigen"
        '
        'mickSumSplit
        '
        Me.mickSumSplit.CheckOnClick = True
        Me.mickSumSplit.Name = "mickSumSplit"
        Me.mickSumSplit.Size = New System.Drawing.Size(327, 22)
        Me.mickSumSplit.Text = "Summen Vormittag/Nachmittag trennen"
        '
        'mickShowTurnusOnAbsence
        '
        Me.mickShowTurnusOnAbsence.Checked = True
        Me.mickShowTurnusOnAbsence.CheckOnClick = True
        Me.mickShowTurnusOnAbsence.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mickShowTurnusOnAbsence.Name = "mickShowTurnusOnAbsence"
        Me.mickShowTurnusOnAbsence.Size = New System.Drawing.Size(327, 22)
        Me.mickShowTurnusOnAbsence.Text = "Turnus bei Abwesenheit anzeigen"
        '
        'mickShowPlannedAbsences
        '
        Me.mickShowPlannedAbsences.Checked = True
        Me.mickShowPlannedAbsences.CheckOnClick = True
        Me.mickShowPlannedAbsences.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mickShowPlannedAbsences.Name = "mickShowPlannedAbsences"
        Me.mickShowPlannedAbsences.Size = New System.Drawing.Size(327, 22)
        Me.mickShowPlannedAbsences.Text = "Unbestätigte Abwesenheiten anzeigen"
        '
        'miCellDetails
        '
        Me.miCellDetails.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCellDetailsOpt1, Me.miCellDetailsOpt2})
        Me.miCellDetails.Name = "miCellDetails"
        Me.miCellDetails.Size = New System.Drawing.Size(327, 22)
        Me.miCellDetails.Text = "Zellendetails anzeigen..."
        '
        'miCellDetailsOpt1
        '
        Me.miCellDetailsOpt1.Checked = True
        Me.miCellDetailsOpt1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miCellDetailsOpt1.Name = "miCellDetailsOpt1"
        Me.miCellDetailsOpt1.Size = New System.Drawing.Size(197, 22)
        Me.miCellDetailsOpt1.Text = "bei Mausklick"
        '
        'miCellDetailsOpt2
        '
        Me.miCellDetailsOpt2.Name = "miCellDetailsOpt2"
        Me.miCellDetailsOpt2.Size = New System.Drawing.Size(197, 22)
        Me.miCellDetailsOpt2.Text = "bei Mausbewegung"
        '
        'miCellHighlight
        '
        Me.miCellHighlight.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCellHighlightOff, Me.miCellHighlightRow, Me.miCellHighlightCol})
        Me.miCellHighlight.Name = "miCellHighlight"
        Me.miCellHighlight.Size = New System.Drawing.Size(327, 22)
        Me.miCellHighlight.Text = "Zellen hervorheben..."
        '
        'miCellHighlightOff
        '
        Me.miCellHighlightOff.Name = "miCellHighlightOff"
        Me.miCellHighlightOff.Size = New System.Drawing.Size(168, 22)
        Me.miCellHighlightOff.Text = "deaktivieren"
        '
        'miCellHighlightRow
        '
        Me.miCellHighlightRow.Name = "miCellHighlightRow"
        Me.miCellHighlightRow.Size = New System.Drawing.Size(168, 22)
        Me.miCellHighlightRow.Text = "aktuelle Zeile"
        '
        'miCellHighlightCol
        '
        Me.miCellHighlightCol.Name = "miCellHighlightCol"
        Me.miCellHighlightCol.Size = New System.Drawing.Size(168, 22)
        Me.miCellHighlightCol.Text = "aktuelle Spalte"
        '
        'tsAutoCheckDR
        '
        Me.tsAutoCheckDR.CheckOnClick = True
        Me.tsAutoCheckDR.Name = "tsAutoCheckDR"
        Me.tsAutoCheckDR.Size = New System.Drawing.Size(327, 22)
        Me.tsAutoCheckDR.Text = "Automatische Durchrechnungsprüfung"
        '
        'miSplitShowDepartment
        '
        Me.miSplitShowDepartment.Name = "miSplitShowDepartment"
        Me.miSplitShowDepartment.Size = New System.Drawing.Size(324, 6)
        '
        'miShowDepartment
        '
        Me.miShowDepartment.CheckOnClick = True
        Me.miShowDepartment.Name = "miShowDepartment"
        Me.miShowDepartment.Size = New System.Drawing.Size(327, 22)
        Me.miShowDepartment.Text = "Spalte 'Abteilung' anzeigen"
        '
        'miShowFunction
        '
        Me.miShowFunction.Checked = True
        Me.miShowFunction.CheckOnClick = True
        Me.miShowFunction.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miShowFunction.Name = "miShowFunction"
        Me.miShowFunction.Size = New System.Drawing.Size(327, 22)
        Me.miShowFunction.Text = "Spalte 'Funktion' anzeigen"
        '
        'miShowSumHours
        '
        Me.miShowSumHours.Checked = True
        Me.miShowSumHours.CheckOnClick = True
        Me.miShowSumHours.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miShowSumHours.Name = "miShowSumHours"
        Me.miShowSumHours.Size = New System.Drawing.Size(327, 22)
        Me.miShowSumHours.Text = "Spalte 'h/W' anzeigen"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(324, 6)
        '
        'miZeitbereich
        '
        Me.miZeitbereich.Name = "miZeitbereich"
        Me.miZeitbereich.Size = New System.Drawing.Size(327, 22)
        Me.miZeitbereich.Text = "Zeitbereich ändern"
        '
        'miDayNoonEdit
        '
        Me.miDayNoonEdit.Checked = True
        Me.miDayNoonEdit.CheckOnClick = True
        Me.miDayNoonEdit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miDayNoonEdit.Name = "miDayNoonEdit"
        Me.miDayNoonEdit.Size = New System.Drawing.Size(327, 22)
        Me.miDayNoonEdit.Text = "Pausentrennlinie(n) anzeigen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'tsdpPeriod
        '
        Me.tsdpPeriod.EndDateFormat = "dd.MM.yyyy"
        Me.tsdpPeriod.Image = My.Resources.ApoM_Icons.office_calendar
        Me.tsdpPeriod.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsdpPeriod.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdpPeriod.Name = "tsdpPeriod"
        Me.tsdpPeriod.Size = New System.Drawing.Size(209, 36)
        Me.tsdpPeriod.Spacer = " - "
        Me.tsdpPeriod.StartDateFormat = "dd.MM.yyyy"
        Me.tsdpPeriod.Text = "26.04.2021 - 26.04.2021"
        '
        'cmdKWBack
        '
        Me.cmdKWBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdKWBack.Image = My.Resources.ApoM_Icons.go_previous
        Me.cmdKWBack.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdKWBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdKWBack.Name = "cmdKWBack"
        Me.cmdKWBack.Size = New System.Drawing.Size(36, 36)
        Me.cmdKWBack.Text = "Zurückblättern"
        '
        'lblKW
        '
        Me.lblKW.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKW.Name = "lblKW"
        Me.lblKW.Size = New System.Drawing.Size(52, 36)
        Me.lblKW.Text = "KW 1"
        '
        'cmdKWForward
        '
        Me.cmdKWForward.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdKWForward.Image = My.Resources.ApoM_Icons.go_next
        Me.cmdKWForward.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdKWForward.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdKWForward.Name = "cmdKWForward"
        Me.cmdKWForward.Size = New System.Drawing.Size(36, 36)
        Me.cmdKWForward.Text = "Vorblättern"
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdPrintExact
        '
        Me.tscmdPrintExact.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrintExact.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdPrintExact.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrintExact.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdPrintExact.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdPrintExact.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrintExact.Name = "tscmdPrintExact"
        Me.tscmdPrintExact.Size = New System.Drawing.Size(36, 36)
        Me.tscmdPrintExact.Text = "&Druckmenü..."
        Me.tscmdPrintExact.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miExport
        '
        Me.miExport.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.miExport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miExportCSV})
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
        Me.miExportCSV.Size = New System.Drawing.Size(134, 38)
        Me.miExportCSV.Text = "zu CSV"
        '
        'tscmdAZCheck
        '
        Me.tscmdAZCheck.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdAZCheck.Image = CType(resources.GetObject("tscmdAZCheck.Image"), System.Drawing.Image)
        Me.tscmdAZCheck.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdAZCheck.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdAZCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdAZCheck.Name = "tscmdAZCheck"
        Me.tscmdAZCheck.Size = New System.Drawing.Size(155, 36)
        Me.tscmdAZCheck.Text = "&Arbeitszeit prüfen"
        Me.tscmdAZCheck.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdActivatePlannerDisplay
        '
        Me.tscmdActivatePlannerDisplay.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdActivatePlannerDisplay.Image = My.Resources.ApoM_Icons.video_display
        Me.tscmdActivatePlannerDisplay.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdActivatePlannerDisplay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdActivatePlannerDisplay.Name = "tscmdActivatePlannerDisplay"
        Me.tscmdActivatePlannerDisplay.Size = New System.Drawing.Size(177, 36)
        Me.tscmdActivatePlannerDisplay.Text = "Präsentations-Modus"
        '
        'ssFooter
        '
        Me.ssFooter.Font = New System.Drawing.Font("Verdana", 11.0!)
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mipbState, Me.miState, Me.tslblPlannerInfo})
        Me.ssFooter.Location = New System.Drawing.Point(3, 570)
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.Size = New System.Drawing.Size(1332, 27)
        Me.ssFooter.SizingGrip = False
        Me.ssFooter.TabIndex = 82
        Me.ssFooter.Text = "StatusStrip1"
        '
        'mipbState
        '
        Me.mipbState.Name = "mipbState"
        Me.mipbState.Size = New System.Drawing.Size(50, 21)
        '
        'miState
        '
        Me.miState.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.miState.Image = My.Resources.ApoM_Icons.network_wireless
        Me.miState.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.miState.Name = "miState"
        Me.miState.Size = New System.Drawing.Size(152, 22)
        Me.miState.Text = "Status: Milking..."
        Me.miState.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tslblPlannerInfo
        '
        Me.tslblPlannerInfo.Name = "tslblPlannerInfo"
        Me.tslblPlannerInfo.Size = New System.Drawing.Size(248, 22)
        Me.tslblPlannerInfo.Text = "autom. Dienstplananzeige (F11)"
        '
        'cmDatagrid
        '
        Me.cmDatagrid.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmDatagrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miMAInfo, Me.miNoEditRights, Me.miZeitsaldo, Me.miAZCheck, Me.miSetNachtdienst, Me.miEditFees, Me.miSplitAbsence, Me.miNewVacFromCells, Me.miEditVac, Me.miDelVac, Me.miPlanVac, Me.miSplitDevOnce, Me.miPlanTurAbw, Me.miDelTurAbw, Me.miSplitDevRep, Me.miPlanZylTurAbw, Me.miDelZylTurAbw})
        Me.cmDatagrid.Name = "cmDatagrid"
        Me.cmDatagrid.Size = New System.Drawing.Size(399, 352)
        '
        'miMAInfo
        '
        Me.miMAInfo.BackColor = System.Drawing.Color.White
        Me.miMAInfo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.miMAInfo.Name = "miMAInfo"
        Me.miMAInfo.Size = New System.Drawing.Size(398, 22)
        Me.miMAInfo.Text = "Mitarbeiter verwalten..."
        '
        'miNoEditRights
        '
        Me.miNoEditRights.Enabled = False
        Me.miNoEditRights.Name = "miNoEditRights"
        Me.miNoEditRights.Size = New System.Drawing.Size(398, 22)
        Me.miNoEditRights.Text = "Keine Vewaltungsrechte für diesen Mitarbeiter."
        '
        'miZeitsaldo
        '
        Me.miZeitsaldo.Image = My.Resources.ApoM_Icons.preferences_system_windows
        Me.miZeitsaldo.Name = "miZeitsaldo"
        Me.miZeitsaldo.Size = New System.Drawing.Size(398, 22)
        Me.miZeitsaldo.Text = "Zeitsaldo vorausberechnen..."
        '
        'miAZCheck
        '
        Me.miAZCheck.Image = My.Resources.ApoM_Icons.system_search
        Me.miAZCheck.Name = "miAZCheck"
        Me.miAZCheck.Size = New System.Drawing.Size(398, 22)
        Me.miAZCheck.Text = "Arbeitszeit prüfen..."
        '
        'miSetNachtdienst
        '
        Me.miSetNachtdienst.Image = My.Resources.ApoM_Icons.nachtdienst
        Me.miSetNachtdienst.Name = "miSetNachtdienst"
        Me.miSetNachtdienst.Size = New System.Drawing.Size(398, 22)
        Me.miSetNachtdienst.Text = "Nachtdienst zuweisen"
        '
        'miEditFees
        '
        Me.miEditFees.Image = My.Resources.ApoM_Icons.nachtdienst
        Me.miEditFees.Name = "miEditFees"
        Me.miEditFees.Size = New System.Drawing.Size(398, 22)
        Me.miEditFees.Text = "Gebühren bearbeiten..."
        '
        'miSplitAbsence
        '
        Me.miSplitAbsence.Name = "miSplitAbsence"
        Me.miSplitAbsence.Size = New System.Drawing.Size(395, 6)
        '
        'miNewVacFromCells
        '
        Me.miNewVacFromCells.Image = My.Resources.Resources.red_glossy_dot
        Me.miNewVacFromCells.Name = "miNewVacFromCells"
        Me.miNewVacFromCells.Size = New System.Drawing.Size(398, 22)
        Me.miNewVacFromCells.Text = "Abwesenheit erstellen..."
        '
        'miEditVac
        '
        Me.miEditVac.Image = My.Resources.Resources.red_glossy_dot
        Me.miEditVac.Name = "miEditVac"
        Me.miEditVac.Size = New System.Drawing.Size(398, 22)
        Me.miEditVac.Text = "Abwesenheit bearbeiten..."
        '
        'miDelVac
        '
        Me.miDelVac.Image = My.Resources.ApoM_Icons.edit_delete
        Me.miDelVac.Name = "miDelVac"
        Me.miDelVac.Size = New System.Drawing.Size(398, 22)
        Me.miDelVac.Text = "Abwesenheit löschen"
        '
        'miPlanVac
        '
        Me.miPlanVac.Image = My.Resources.Resources.red_glossy_dot
        Me.miPlanVac.Name = "miPlanVac"
        Me.miPlanVac.Size = New System.Drawing.Size(398, 22)
        Me.miPlanVac.Text = "Liste aller Abwesenheiten..."
        '
        'miSplitDevOnce
        '
        Me.miSplitDevOnce.Name = "miSplitDevOnce"
        Me.miSplitDevOnce.Size = New System.Drawing.Size(395, 6)
        '
        'miPlanTurAbw
        '
        Me.miPlanTurAbw.Image = My.Resources.Resources.green_glossy_dot
        Me.miPlanTurAbw.Name = "miPlanTurAbw"
        Me.miPlanTurAbw.Size = New System.Drawing.Size(398, 22)
        Me.miPlanTurAbw.Text = "Turnusabweichung erstellen/bearbeiten..."
        '
        'miDelTurAbw
        '
        Me.miDelTurAbw.Image = My.Resources.ApoM_Icons.edit_delete
        Me.miDelTurAbw.Name = "miDelTurAbw"
        Me.miDelTurAbw.Size = New System.Drawing.Size(398, 22)
        Me.miDelTurAbw.Text = "Turnusabweichung löschen"
        '
        'miSplitDevRep
        '
        Me.miSplitDevRep.Name = "miSplitDevRep"
        Me.miSplitDevRep.Size = New System.Drawing.Size(395, 6)
        '
        'miPlanZylTurAbw
        '
        Me.miPlanZylTurAbw.Image = My.Resources.Resources.green_glossy_dot
        Me.miPlanZylTurAbw.Name = "miPlanZylTurAbw"
        Me.miPlanZylTurAbw.Size = New System.Drawing.Size(398, 22)
        Me.miPlanZylTurAbw.Text = "Zyklische Turnusabweichung erstellen/bearbeiten..."
        '
        'miDelZylTurAbw
        '
        Me.miDelZylTurAbw.Image = My.Resources.ApoM_Icons.edit_delete
        Me.miDelZylTurAbw.Name = "miDelZylTurAbw"
        Me.miDelZylTurAbw.Size = New System.Drawing.Size(398, 22)
        Me.miDelZylTurAbw.Text = "Zyklische Turnusabweichung löschen"
        '
        'tReloadForm
        '
        Me.tReloadForm.Interval = 1000
        '
        'tlpPresentationModeHeader
        '
        Me.tlpPresentationModeHeader.AutoSize = True
        Me.tlpPresentationModeHeader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpPresentationModeHeader.ColumnCount = 5
        Me.tlpPresentationModeHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPresentationModeHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpPresentationModeHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpPresentationModeHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpPresentationModeHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpPresentationModeHeader.Controls.Add(Me.tsPlannerDisplayMenu, 4, 0)
        Me.tlpPresentationModeHeader.Controls.Add(Me.lblPresentationModeTimeFrame, 2, 1)
        Me.tlpPresentationModeHeader.Controls.Add(Me.picLogo, 0, 0)
        Me.tlpPresentationModeHeader.Controls.Add(Me.tsDienstplanDisplay, 2, 0)
        Me.tlpPresentationModeHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpPresentationModeHeader.Location = New System.Drawing.Point(3, 149)
        Me.tlpPresentationModeHeader.Name = "tlpPresentationModeHeader"
        Me.tlpPresentationModeHeader.RowCount = 2
        Me.tlpPresentationModeHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpPresentationModeHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpPresentationModeHeader.Size = New System.Drawing.Size(1332, 86)
        Me.tlpPresentationModeHeader.TabIndex = 304
        Me.tlpPresentationModeHeader.Visible = False
        '
        'tsPlannerDisplayMenu
        '
        Me.tsPlannerDisplayMenu.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.tsPlannerDisplayMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsPlannerDisplayMenu.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.tsPlannerDisplayMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdBurgermenu})
        Me.tsPlannerDisplayMenu.Location = New System.Drawing.Point(967, 0)
        Me.tsPlannerDisplayMenu.Name = "tsPlannerDisplayMenu"
        Me.tsPlannerDisplayMenu.Size = New System.Drawing.Size(365, 39)
        Me.tsPlannerDisplayMenu.TabIndex = 3
        Me.tsPlannerDisplayMenu.Text = "ToolStrip1"
        '
        'tscmdBurgermenu
        '
        Me.tscmdBurgermenu.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdBurgermenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdBurgermenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miDeactivatePlannerDisplay, Me.miToggleRefreshProgressbar, Me.miAutoResizePlannerDisplay, Me.miToggleTouchButtons, Me.ToolStripMenuItem4, Me.miZoomIn, Me.miZoomOut, Me.miResetZoom})
        Me.tscmdBurgermenu.Image = CType(resources.GetObject("tscmdBurgermenu.Image"), System.Drawing.Image)
        Me.tscmdBurgermenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdBurgermenu.Name = "tscmdBurgermenu"
        Me.tscmdBurgermenu.ShowDropDownArrow = False
        Me.tscmdBurgermenu.Size = New System.Drawing.Size(36, 36)
        Me.tscmdBurgermenu.Text = "ToolStripDropDownButton1"
        '
        'miDeactivatePlannerDisplay
        '
        Me.miDeactivatePlannerDisplay.Name = "miDeactivatePlannerDisplay"
        Me.miDeactivatePlannerDisplay.ShortcutKeyDisplayString = "F11"
        Me.miDeactivatePlannerDisplay.Size = New System.Drawing.Size(322, 22)
        Me.miDeactivatePlannerDisplay.Text = "Anzeige beenden"
        '
        'miToggleRefreshProgressbar
        '
        Me.miToggleRefreshProgressbar.Name = "miToggleRefreshProgressbar"
        Me.miToggleRefreshProgressbar.ShortcutKeyDisplayString = "F10"
        Me.miToggleRefreshProgressbar.Size = New System.Drawing.Size(322, 22)
        Me.miToggleRefreshProgressbar.Text = "Aktualisierungsbalken umschalten"
        '
        'miAutoResizePlannerDisplay
        '
        Me.miAutoResizePlannerDisplay.Name = "miAutoResizePlannerDisplay"
        Me.miAutoResizePlannerDisplay.ShortcutKeyDisplayString = "F12"
        Me.miAutoResizePlannerDisplay.Size = New System.Drawing.Size(322, 22)
        Me.miAutoResizePlannerDisplay.Text = "autom. Fenstergröße"
        '
        'miToggleTouchButtons
        '
        Me.miToggleTouchButtons.Name = "miToggleTouchButtons"
        Me.miToggleTouchButtons.ShortcutKeyDisplayString = "F9"
        Me.miToggleTouchButtons.Size = New System.Drawing.Size(322, 22)
        Me.miToggleTouchButtons.Text = "Touchtasten ein-/ausblenden"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(319, 6)
        '
        'miZoomIn
        '
        Me.miZoomIn.Name = "miZoomIn"
        Me.miZoomIn.ShortcutKeyDisplayString = "Strg+Numpad+"
        Me.miZoomIn.Size = New System.Drawing.Size(322, 22)
        Me.miZoomIn.Text = "Vergrößern"
        '
        'miZoomOut
        '
        Me.miZoomOut.Name = "miZoomOut"
        Me.miZoomOut.ShortcutKeyDisplayString = "Strg+Numpad-"
        Me.miZoomOut.Size = New System.Drawing.Size(322, 22)
        Me.miZoomOut.Text = "Verkleinern"
        '
        'miResetZoom
        '
        Me.miResetZoom.Name = "miResetZoom"
        Me.miResetZoom.ShortcutKeyDisplayString = "Strg+Numpad0"
        Me.miResetZoom.Size = New System.Drawing.Size(322, 22)
        Me.miResetZoom.Text = "Zoom zurücksetzen"
        '
        'lblPresentationModeTimeFrame
        '
        Me.lblPresentationModeTimeFrame.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblPresentationModeTimeFrame.AutoSize = True
        Me.lblPresentationModeTimeFrame.Font = New System.Drawing.Font("Verdana", 16.0!)
        Me.lblPresentationModeTimeFrame.Location = New System.Drawing.Point(518, 50)
        Me.lblPresentationModeTimeFrame.Margin = New System.Windows.Forms.Padding(3, 0, 3, 10)
        Me.lblPresentationModeTimeFrame.Name = "lblPresentationModeTimeFrame"
        Me.lblPresentationModeTimeFrame.Size = New System.Drawing.Size(294, 26)
        Me.lblPresentationModeTimeFrame.TabIndex = 3
        Me.lblPresentationModeTimeFrame.Text = "01.06.2021 - 07.06.2021"
        '
        'picLogo
        '
        Me.picLogo.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.picLogo.Image = My.Resources.Resources.ApoTimer_Logo_4_trans_bw
        Me.picLogo.Location = New System.Drawing.Point(3, 5)
        Me.picLogo.Name = "picLogo"
        Me.tlpPresentationModeHeader.SetRowSpan(Me.picLogo, 2)
        Me.picLogo.Size = New System.Drawing.Size(249, 76)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picLogo.TabIndex = 4
        Me.picLogo.TabStop = False
        '
        'tsDienstplanDisplay
        '
        Me.tsDienstplanDisplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tsDienstplanDisplay.Dock = System.Windows.Forms.DockStyle.None
        Me.tsDienstplanDisplay.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsDienstplanDisplay.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsDienstplanDisplay.ImageScalingSize = New System.Drawing.Size(48, 48)
        Me.tsDienstplanDisplay.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdDisplayKWBack, Me.lblPresentationModeHeaderLabel, Me.cmdDisplayKWForward})
        Me.tsDienstplanDisplay.Location = New System.Drawing.Point(364, 0)
        Me.tsDienstplanDisplay.Name = "tsDienstplanDisplay"
        Me.tsDienstplanDisplay.Size = New System.Drawing.Size(603, 50)
        Me.tsDienstplanDisplay.TabIndex = 307
        Me.tsDienstplanDisplay.Text = "ToolStrip1"
        '
        'cmdDisplayKWBack
        '
        Me.cmdDisplayKWBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDisplayKWBack.Image = My.Resources.ApoM_Icons.action_undo
        Me.cmdDisplayKWBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDisplayKWBack.Name = "cmdDisplayKWBack"
        Me.cmdDisplayKWBack.Size = New System.Drawing.Size(52, 47)
        Me.cmdDisplayKWBack.Text = "ToolStripButton1"
        '
        'lblPresentationModeHeaderLabel
        '
        Me.lblPresentationModeHeaderLabel.IsLink = True
        Me.lblPresentationModeHeaderLabel.Name = "lblPresentationModeHeaderLabel"
        Me.lblPresentationModeHeaderLabel.Size = New System.Drawing.Size(496, 47)
        Me.lblPresentationModeHeaderLabel.Text = "Dienstplan KW 39 (Arbeitswoche 4)"
        '
        'cmdDisplayKWForward
        '
        Me.cmdDisplayKWForward.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDisplayKWForward.Image = My.Resources.ApoM_Icons.action_redo
        Me.cmdDisplayKWForward.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDisplayKWForward.Name = "cmdDisplayKWForward"
        Me.cmdDisplayKWForward.Size = New System.Drawing.Size(52, 47)
        Me.cmdDisplayKWForward.Text = "ToolStripButton2"
        '
        'ssPresentationsFooter
        '
        Me.ssPresentationsFooter.AutoSize = False
        Me.ssPresentationsFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tspbReloadForm})
        Me.ssPresentationsFooter.Location = New System.Drawing.Point(3, 562)
        Me.ssPresentationsFooter.Name = "ssPresentationsFooter"
        Me.ssPresentationsFooter.Size = New System.Drawing.Size(1332, 8)
        Me.ssPresentationsFooter.TabIndex = 305
        Me.ssPresentationsFooter.Text = "StatusStrip1"
        '
        'tspbReloadForm
        '
        Me.tspbReloadForm.Name = "tspbReloadForm"
        Me.tspbReloadForm.Size = New System.Drawing.Size(500, 2)
        Me.tspbReloadForm.Step = 1
        '
        'frmDienstplanV2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1338, 600)
        Me.Controls.Add(Me.pDienstplan)
        Me.Controls.Add(Me.ssPresentationsFooter)
        Me.Controls.Add(Me.picAtLoading)
        Me.Controls.Add(Me.tlpPresentationModeHeader)
        Me.Controls.Add(Me.tlpHead)
        Me.Controls.Add(Me.tsHeader)
        Me.Controls.Add(Me.ssFooter)
        Me.Controls.Add(Me.dgSumFilter)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.[Default]
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.office_calendar_green
        Me.KeyPreview = True
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(792, 300)
        Me.Name = "frmDienstplanV2"
        Me.Text = "Dienstplan"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.dgSumFilter, 0)
        Me.Controls.SetChildIndex(Me.ssFooter, 0)
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.tlpHead, 0)
        Me.Controls.SetChildIndex(Me.tlpPresentationModeHeader, 0)
        Me.Controls.SetChildIndex(Me.picAtLoading, 0)
        Me.Controls.SetChildIndex(Me.ssPresentationsFooter, 0)
        Me.Controls.SetChildIndex(Me.pDienstplan, 0)
        CType(Me.dgDienstplan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pDienstplan.ResumeLayout(False)
        CType(Me.picAtLoading, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSumFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pDetails.ResumeLayout(False)
        Me.pDetails.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.picDetail_Foto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpHead.ResumeLayout(False)
        Me.tlpHead.PerformLayout()
        Me.tlpZoom.ResumeLayout(False)
        Me.tlpZoom.PerformLayout()
        CType(Me.ZoomControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        Me.cmDatagrid.ResumeLayout(False)
        Me.tlpPresentationModeHeader.ResumeLayout(False)
        Me.tlpPresentationModeHeader.PerformLayout()
        Me.tsPlannerDisplayMenu.ResumeLayout(False)
        Me.tsPlannerDisplayMenu.PerformLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsDienstplanDisplay.ResumeLayout(False)
        Me.tsDienstplanDisplay.PerformLayout()
        Me.ssPresentationsFooter.ResumeLayout(False)
        Me.ssPresentationsFooter.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
