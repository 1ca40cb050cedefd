Partial Class frmMonatszettel
    Inherits ATFormEx

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMonatszettel))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.radUntilYesterday = New System.Windows.Forms.RadioButton()
        Me.dgAbwKonten = New System.Windows.Forms.DataGridView()
        Me.cKonto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cUebertrag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cIst = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSaldo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBuchungen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblSoll = New System.Windows.Forms.Label()
        Me.lblIst = New System.Windows.Forms.Label()
        Me.lblDiff = New System.Windows.Forms.Label()
        Me.lblSollDesc = New System.Windows.Forms.Label()
        Me.lblIstDesc = New System.Windows.Forms.Label()
        Me.lblDiffDesc = New System.Windows.Forms.Label()
        Me.lblBlockHeader = New System.Windows.Forms.Label()
        Me.radUntilNow = New System.Windows.Forms.RadioButton()
        Me.radWholeMonth = New System.Windows.Forms.RadioButton()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.tsmiOptionen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mickRememberMonth = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickRemMonthPerUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickWarnEmptyDays = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickDiffNegPos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickState = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mickBuchungen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickRealMinutes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickKorrVisible = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickKW = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickND = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickSollzeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickVacPerDay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickComment = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickSumWoche = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickShowOverflowRow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdKWBack = New System.Windows.Forms.ToolStripButton()
        Me.dsMonth = New DRATEREX.DateSelectorItem()
        Me.cmdKWForward = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripSplitButton()
        Me.miBuchungslistendruck = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNewPageAfterSignature = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPrintFooterTimeStamp = New System.Windows.Forms.ToolStripMenuItem()
        Me.miExport = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miExportCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgZeittafel = New System.Windows.Forms.DataGridView()
        Me.cKW = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTagesdatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDayFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSollZeiten = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSollZeit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cISTZeiten = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRealTimes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cISTZeit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDiff = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDiff2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDiffNeg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDiffPos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVacPerDay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cND = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKorrWarn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cComment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cWochSum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cStatus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmDatagrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.miEditDay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.miSetNachtdienst = New System.Windows.Forms.ToolStripMenuItem()
        Me.miEditFees = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.miAddManCorr = New System.Windows.Forms.ToolStripMenuItem()
        Me.miShowManCorr = New System.Windows.Forms.ToolStripMenuItem()
        Me.bwKontoBlock = New System.ComponentModel.BackgroundWorker()
        Me.tDelayKontoblock = New System.Windows.Forms.Timer(Me.components)
        Me.ssFooter = New System.Windows.Forms.StatusStrip()
        Me.tslblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblInfoLeft = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblInfoRight = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsEdit = New System.Windows.Forms.ToolStrip()
        Me.tscmdEdit = New System.Windows.Forms.ToolStripButton()
        Me.tscmdNachtdienst = New System.Windows.Forms.ToolStripButton()
        Me.tscmdFees = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgBuchungen = New System.Windows.Forms.DataGridView()
        Me.dgData = New System.Windows.Forms.DataGridView()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMinAnz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblND = New System.Windows.Forms.Label()
        Me.lblNDValueDesc = New System.Windows.Forms.Label()
        Me.lblBDValueDesc = New System.Windows.Forms.Label()
        Me.lblNDValue = New System.Windows.Forms.Label()
        Me.lblBDValue = New System.Windows.Forms.Label()
        Me.lblNDValueDesc2 = New System.Windows.Forms.Label()
        Me.lblBDValueDesc2 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgAbwKonten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsHeader.SuspendLayout()
        CType(Me.dgZeittafel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmDatagrid.SuspendLayout()
        Me.ssFooter.SuspendLayout()
        Me.tsEdit.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgBuchungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.radUntilYesterday, 5, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.dgAbwKonten, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSoll, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblIst, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDiff, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSollDesc, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblIstDesc, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDiffDesc, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBlockHeader, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.radUntilNow, 5, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.radWholeMonth, 5, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 69)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(770, 125)
        Me.TableLayoutPanel1.TabIndex = 75
        '
        'radUntilYesterday
        '
        Me.radUntilYesterday.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.radUntilYesterday.AutoSize = True
        Me.radUntilYesterday.Location = New System.Drawing.Point(577, 73)
        Me.radUntilYesterday.Name = "radUntilYesterday"
        Me.radUntilYesterday.Size = New System.Drawing.Size(96, 18)
        Me.radUntilYesterday.TabIndex = 81
        Me.radUntilYesterday.Text = "Bis gestern"
        Me.radUntilYesterday.UseVisualStyleBackColor = True
        '
        'dgAbwKonten
        '
        Me.dgAbwKonten.AllowUserToAddRows = False
        Me.dgAbwKonten.AllowUserToDeleteRows = False
        Me.dgAbwKonten.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightCyan
        Me.dgAbwKonten.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgAbwKonten.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgAbwKonten.BackgroundColor = System.Drawing.Color.White
        Me.dgAbwKonten.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgAbwKonten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgAbwKonten.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cKonto, Me.cUebertrag, Me.cIst, Me.cSaldo, Me.cBuchungen})
        Me.dgAbwKonten.Location = New System.Drawing.Point(0, 0)
        Me.dgAbwKonten.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.dgAbwKonten.Name = "dgAbwKonten"
        Me.dgAbwKonten.ReadOnly = True
        Me.dgAbwKonten.RowHeadersVisible = False
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        Me.dgAbwKonten.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.TableLayoutPanel1.SetRowSpan(Me.dgAbwKonten, 5)
        Me.dgAbwKonten.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgAbwKonten.Size = New System.Drawing.Size(398, 120)
        Me.dgAbwKonten.TabIndex = 22
        '
        'cKonto
        '
        Me.cKonto.DataPropertyName = "Konto"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.cKonto.DefaultCellStyle = DataGridViewCellStyle3
        Me.cKonto.HeaderText = "Konto"
        Me.cKonto.MinimumWidth = 20
        Me.cKonto.Name = "cKonto"
        Me.cKonto.ReadOnly = True
        Me.cKonto.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cKonto.Width = 69
        '
        'cUebertrag
        '
        Me.cUebertrag.DataPropertyName = "Uebertrag"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cUebertrag.DefaultCellStyle = DataGridViewCellStyle4
        Me.cUebertrag.HeaderText = "Übertrag"
        Me.cUebertrag.MinimumWidth = 20
        Me.cUebertrag.Name = "cUebertrag"
        Me.cUebertrag.ReadOnly = True
        Me.cUebertrag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cUebertrag.Width = 88
        '
        'cIst
        '
        Me.cIst.DataPropertyName = "IST"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cIst.DefaultCellStyle = DataGridViewCellStyle5
        Me.cIst.HeaderText = "Ist"
        Me.cIst.MinimumWidth = 20
        Me.cIst.Name = "cIst"
        Me.cIst.ReadOnly = True
        Me.cIst.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cIst.Width = 67
        '
        'cSaldo
        '
        Me.cSaldo.DataPropertyName = "Saldo"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cSaldo.DefaultCellStyle = DataGridViewCellStyle6
        Me.cSaldo.HeaderText = "Saldo"
        Me.cSaldo.MinimumWidth = 20
        Me.cSaldo.Name = "cSaldo"
        Me.cSaldo.ReadOnly = True
        Me.cSaldo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cSaldo.Width = 67
        '
        'cBuchungen
        '
        Me.cBuchungen.DataPropertyName = "Buchungen"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cBuchungen.DefaultCellStyle = DataGridViewCellStyle7
        Me.cBuchungen.HeaderText = "Buchungen"
        Me.cBuchungen.Name = "cBuchungen"
        Me.cBuchungen.ReadOnly = True
        Me.cBuchungen.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'lblSoll
        '
        Me.lblSoll.AutoSize = True
        Me.lblSoll.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSoll.Location = New System.Drawing.Point(503, 25)
        Me.lblSoll.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSoll.Name = "lblSoll"
        Me.lblSoll.Padding = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblSoll.Size = New System.Drawing.Size(53, 18)
        Me.lblSoll.TabIndex = 23
        Me.lblSoll.Text = "999,99"
        Me.lblSoll.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblIst
        '
        Me.lblIst.AutoSize = True
        Me.lblIst.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblIst.Location = New System.Drawing.Point(503, 49)
        Me.lblIst.Margin = New System.Windows.Forms.Padding(3)
        Me.lblIst.Name = "lblIst"
        Me.lblIst.Padding = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblIst.Size = New System.Drawing.Size(53, 18)
        Me.lblIst.TabIndex = 77
        Me.lblIst.Text = "999,99"
        Me.lblIst.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDiff
        '
        Me.lblDiff.AutoSize = True
        Me.lblDiff.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDiff.Location = New System.Drawing.Point(503, 73)
        Me.lblDiff.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDiff.Name = "lblDiff"
        Me.lblDiff.Padding = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblDiff.Size = New System.Drawing.Size(53, 18)
        Me.lblDiff.TabIndex = 77
        Me.lblDiff.Text = "999,99"
        Me.lblDiff.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSollDesc
        '
        Me.lblSollDesc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSollDesc.AutoSize = True
        Me.lblSollDesc.Location = New System.Drawing.Point(414, 24)
        Me.lblSollDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblSollDesc.Name = "lblSollDesc"
        Me.lblSollDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblSollDesc.Size = New System.Drawing.Size(85, 20)
        Me.lblSollDesc.TabIndex = 13
        Me.lblSollDesc.Text = "Summe Soll"
        '
        'lblIstDesc
        '
        Me.lblIstDesc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblIstDesc.AutoSize = True
        Me.lblIstDesc.Location = New System.Drawing.Point(414, 48)
        Me.lblIstDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblIstDesc.Name = "lblIstDesc"
        Me.lblIstDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblIstDesc.Size = New System.Drawing.Size(80, 20)
        Me.lblIstDesc.TabIndex = 15
        Me.lblIstDesc.Text = "Summe Ist"
        '
        'lblDiffDesc
        '
        Me.lblDiffDesc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDiffDesc.AutoSize = True
        Me.lblDiffDesc.Location = New System.Drawing.Point(414, 72)
        Me.lblDiffDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblDiffDesc.Name = "lblDiffDesc"
        Me.lblDiffDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblDiffDesc.Size = New System.Drawing.Size(69, 20)
        Me.lblDiffDesc.TabIndex = 17
        Me.lblDiffDesc.Text = "Differenz"
        '
        'lblBlockHeader
        '
        Me.lblBlockHeader.AutoSize = True
        Me.lblBlockHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblBlockHeader, 2)
        Me.lblBlockHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBlockHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBlockHeader.Location = New System.Drawing.Point(416, 0)
        Me.lblBlockHeader.Name = "lblBlockHeader"
        Me.lblBlockHeader.Padding = New System.Windows.Forms.Padding(3)
        Me.lblBlockHeader.Size = New System.Drawing.Size(140, 22)
        Me.lblBlockHeader.TabIndex = 19
        Me.lblBlockHeader.Text = "Diesen Monat"
        Me.lblBlockHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radUntilNow
        '
        Me.radUntilNow.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.radUntilNow.AutoSize = True
        Me.radUntilNow.Location = New System.Drawing.Point(577, 49)
        Me.radUntilNow.Name = "radUntilNow"
        Me.radUntilNow.Size = New System.Drawing.Size(84, 18)
        Me.radUntilNow.TabIndex = 80
        Me.radUntilNow.Text = "Bis heute"
        Me.radUntilNow.UseVisualStyleBackColor = True
        '
        'radWholeMonth
        '
        Me.radWholeMonth.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.radWholeMonth.AutoSize = True
        Me.radWholeMonth.Checked = True
        Me.radWholeMonth.Location = New System.Drawing.Point(577, 25)
        Me.radWholeMonth.Name = "radWholeMonth"
        Me.radWholeMonth.Size = New System.Drawing.Size(111, 18)
        Me.radWholeMonth.TabIndex = 79
        Me.radWholeMonth.TabStop = True
        Me.radWholeMonth.Text = "Diesen Monat"
        Me.radWholeMonth.UseVisualStyleBackColor = True
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.tslblUsername, Me.tsmiOptionen, Me.ToolStripSeparator1, Me.cmdKWBack, Me.dsMonth, Me.cmdKWForward, Me.tscmdPrint, Me.miExport})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(770, 39)
        Me.tsHeader.TabIndex = 74
        Me.tsHeader.Text = "ToolStrip1"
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
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(130, 36)
        Me.tslblUsername.Text = "Michael Jackson"
        '
        'tsmiOptionen
        '
        Me.tsmiOptionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mickRememberMonth, Me.mickWarnEmptyDays, Me.mickDiffNegPos, Me.mickState, Me.ToolStripMenuItem1, Me.mickBuchungen, Me.mickRealMinutes, Me.mickKorrVisible, Me.mickKW, Me.mickND, Me.mickSollzeiten, Me.mickVacPerDay, Me.mickComment, Me.mickSumWoche, Me.mickShowOverflowRow})
        Me.tsmiOptionen.Image = My.Resources.ApoM_Icons.emblem_system
        Me.tsmiOptionen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmiOptionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiOptionen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiOptionen.Name = "tsmiOptionen"
        Me.tsmiOptionen.Size = New System.Drawing.Size(45, 36)
        Me.tsmiOptionen.Text = "&Optionen"
        Me.tsmiOptionen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'mickRememberMonth
        '
        Me.mickRememberMonth.CheckOnClick = True
        Me.mickRememberMonth.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mickRemMonthPerUser})
        Me.mickRememberMonth.Name = "mickRememberMonth"
        Me.mickRememberMonth.Size = New System.Drawing.Size(422, 22)
        Me.mickRememberMonth.Text = "Ausgewähltes Monat merken"
        '
        'mickRemMonthPerUser
        '
        Me.mickRemMonthPerUser.CheckOnClick = True
        Me.mickRemMonthPerUser.Name = "mickRemMonthPerUser"
        Me.mickRemMonthPerUser.Size = New System.Drawing.Size(287, 22)
        Me.mickRemMonthPerUser.Text = "Jeden Mitarbeiter seperat merken"
        '
        'mickWarnEmptyDays
        '
        Me.mickWarnEmptyDays.CheckOnClick = True
        Me.mickWarnEmptyDays.Name = "mickWarnEmptyDays"
        Me.mickWarnEmptyDays.Size = New System.Drawing.Size(422, 22)
        Me.mickWarnEmptyDays.Text = "Unbestätigte Tage hervorheben"
        '
        'mickDiffNegPos
        '
        Me.mickDiffNegPos.CheckOnClick = True
        Me.mickDiffNegPos.Name = "mickDiffNegPos"
        Me.mickDiffNegPos.Size = New System.Drawing.Size(422, 22)
        Me.mickDiffNegPos.Text = "Positive und negative Differenzen in seperaten Spalten"
        '
        'mickState
        '
        Me.mickState.CheckOnClick = True
        Me.mickState.Name = "mickState"
        Me.mickState.Size = New System.Drawing.Size(422, 22)
        Me.mickState.Text = "Zeilenstatus anzeigen"
        Me.mickState.ToolTipText = "Bearbeitet=Grün, Importiert=Gelb"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(419, 6)
        '
        'mickBuchungen
        '
        Me.mickBuchungen.Checked = True
        Me.mickBuchungen.CheckOnClick = True
        Me.mickBuchungen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mickBuchungen.Name = "mickBuchungen"
        Me.mickBuchungen.Size = New System.Drawing.Size(422, 22)
        Me.mickBuchungen.Text = "Kontospalte 'Buchungen' anzeigen"
        '
        'mickRealMinutes
        '
        Me.mickRealMinutes.CheckOnClick = True
        Me.mickRealMinutes.Name = "mickRealMinutes"
        Me.mickRealMinutes.Size = New System.Drawing.Size(422, 22)
        Me.mickRealMinutes.Text = "Spalte '&Diff (h:mm)' anzeigen"
        '
        'mickKorrVisible
        '
        Me.mickKorrVisible.CheckOnClick = True
        Me.mickKorrVisible.Name = "mickKorrVisible"
        Me.mickKorrVisible.Size = New System.Drawing.Size(422, 22)
        Me.mickKorrVisible.Text = "Spalte 'Buch' anzeigen"
        Me.mickKorrVisible.ToolTipText = "Spalte beinhaltet ein Rufzeichen, wenn manuelle Buchungen an dem Tag vorliegen."
        '
        'mickKW
        '
        Me.mickKW.CheckOnClick = True
        Me.mickKW.Name = "mickKW"
        Me.mickKW.Size = New System.Drawing.Size(422, 22)
        Me.mickKW.Text = "Spalte '&KW' anzeigen"
        Me.mickKW.ToolTipText = "Zeigt die Kalenderwoche an."
        '
        'mickND
        '
        Me.mickND.CheckOnClick = True
        Me.mickND.Name = "mickND"
        Me.mickND.Size = New System.Drawing.Size(422, 22)
        Me.mickND.Text = "Spalte 'Nachtdienst' anzeigen"
        Me.mickND.ToolTipText = "Beinhaltet ein N, wenn an jenem Tag ein Nachtdienst geplant wurde."
        '
        'mickSollzeiten
        '
        Me.mickSollzeiten.Checked = True
        Me.mickSollzeiten.CheckOnClick = True
        Me.mickSollzeiten.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mickSollzeiten.Name = "mickSollzeiten"
        Me.mickSollzeiten.Size = New System.Drawing.Size(422, 22)
        Me.mickSollzeiten.Text = "Spalte '&Soll Arbeitszeit' anzeigen"
        '
        'mickVacPerDay
        '
        Me.mickVacPerDay.CheckOnClick = True
        Me.mickVacPerDay.Name = "mickVacPerDay"
        Me.mickVacPerDay.Size = New System.Drawing.Size(422, 22)
        Me.mickVacPerDay.Text = "Spalte '&Urlaub' anzeigen"
        Me.mickVacPerDay.ToolTipText = "Weist exklusiv die Ulaubsstunden aus."
        '
        'mickComment
        '
        Me.mickComment.CheckOnClick = True
        Me.mickComment.Name = "mickComment"
        Me.mickComment.Size = New System.Drawing.Size(422, 22)
        Me.mickComment.Text = "Spalte 'Kommentar' anzeigen"
        '
        'mickSumWoche
        '
        Me.mickSumWoche.CheckOnClick = True
        Me.mickSumWoche.Name = "mickSumWoche"
        Me.mickSumWoche.Size = New System.Drawing.Size(422, 22)
        Me.mickSumWoche.Text = "Spalte 'Σ Woche' anzeigen"
        '
        'mickShowOverflowRow
        '
        Me.mickShowOverflowRow.CheckOnClick = True
        Me.mickShowOverflowRow.Name = "mickShowOverflowRow"
        Me.mickShowOverflowRow.Size = New System.Drawing.Size(422, 22)
        Me.mickShowOverflowRow.Text = "Summenblock anzeigen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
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
        'dsMonth
        '
        Me.dsMonth.DateFormat = "MMMM, yyyy"
        Me.dsMonth.Image = My.Resources.ApoM_Icons.office_calendar
        Me.dsMonth.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.dsMonth.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.dsMonth.Name = "dsMonth"
        Me.dsMonth.Size = New System.Drawing.Size(124, 36)
        Me.dsMonth.Text = "06.11.2015"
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
        'tscmdPrint
        '
        Me.tscmdPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miBuchungslistendruck, Me.miNewPageAfterSignature, Me.miPrintFooterTimeStamp})
        Me.tscmdPrint.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Size = New System.Drawing.Size(106, 36)
        Me.tscmdPrint.Text = "&Drucken"
        '
        'miBuchungslistendruck
        '
        Me.miBuchungslistendruck.Checked = True
        Me.miBuchungslistendruck.CheckOnClick = True
        Me.miBuchungslistendruck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miBuchungslistendruck.Name = "miBuchungslistendruck"
        Me.miBuchungslistendruck.Size = New System.Drawing.Size(293, 22)
        Me.miBuchungslistendruck.Text = "Buchungsdetails mit andrucken"
        '
        'miNewPageAfterSignature
        '
        Me.miNewPageAfterSignature.CheckOnClick = True
        Me.miNewPageAfterSignature.Name = "miNewPageAfterSignature"
        Me.miNewPageAfterSignature.Size = New System.Drawing.Size(293, 22)
        Me.miNewPageAfterSignature.Text = "Seitenwechsel nach Unterschrift"
        '
        'miPrintFooterTimeStamp
        '
        Me.miPrintFooterTimeStamp.Checked = True
        Me.miPrintFooterTimeStamp.CheckOnClick = True
        Me.miPrintFooterTimeStamp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miPrintFooterTimeStamp.Name = "miPrintFooterTimeStamp"
        Me.miPrintFooterTimeStamp.Size = New System.Drawing.Size(293, 22)
        Me.miPrintFooterTimeStamp.Text = "Datum/Uhrzeit 'Gedruckt' anzeigen"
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
        'dgZeittafel
        '
        Me.dgZeittafel.AllowUserToAddRows = False
        Me.dgZeittafel.AllowUserToDeleteRows = False
        Me.dgZeittafel.AllowUserToResizeRows = False
        Me.dgZeittafel.BackgroundColor = System.Drawing.Color.White
        Me.dgZeittafel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgZeittafel.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cKW, Me.cTagesdatum, Me.cDayFull, Me.cSollZeiten, Me.cSollZeit, Me.cISTZeiten, Me.cRealTimes, Me.cISTZeit, Me.cDiff, Me.cDiff2, Me.cDiffNeg, Me.cDiffPos, Me.cVacPerDay, Me.cND, Me.cKorrWarn, Me.cComment, Me.cWochSum, Me.cStatus})
        Me.dgZeittafel.ContextMenuStrip = Me.cmDatagrid
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgZeittafel.DefaultCellStyle = DataGridViewCellStyle19
        Me.dgZeittafel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgZeittafel.Location = New System.Drawing.Point(0, 0)
        Me.dgZeittafel.Name = "dgZeittafel"
        Me.dgZeittafel.ReadOnly = True
        Me.dgZeittafel.RowHeadersVisible = False
        Me.dgZeittafel.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgZeittafel.Size = New System.Drawing.Size(770, 275)
        Me.dgZeittafel.TabIndex = 2
        '
        'cKW
        '
        Me.cKW.DataPropertyName = "KW"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.NullValue = Nothing
        Me.cKW.DefaultCellStyle = DataGridViewCellStyle9
        Me.cKW.HeaderText = "KW"
        Me.cKW.Name = "cKW"
        Me.cKW.ReadOnly = True
        Me.cKW.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cKW.Visible = False
        '
        'cTagesdatum
        '
        Me.cTagesdatum.DataPropertyName = "Tagesdatum"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.cTagesdatum.DefaultCellStyle = DataGridViewCellStyle10
        Me.cTagesdatum.HeaderText = "Datum"
        Me.cTagesdatum.Name = "cTagesdatum"
        Me.cTagesdatum.ReadOnly = True
        Me.cTagesdatum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cTagesdatum.Width = 54
        '
        'cDayFull
        '
        Me.cDayFull.DataPropertyName = "Day_ddd"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.cDayFull.DefaultCellStyle = DataGridViewCellStyle11
        Me.cDayFull.HeaderText = "Tag"
        Me.cDayFull.Name = "cDayFull"
        Me.cDayFull.ReadOnly = True
        Me.cDayFull.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDayFull.Width = 36
        '
        'cSollZeiten
        '
        Me.cSollZeiten.DataPropertyName = "Turnuszeiten"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cSollZeiten.DefaultCellStyle = DataGridViewCellStyle12
        Me.cSollZeiten.HeaderText = "Soll Arbeitszeit"
        Me.cSollZeiten.Name = "cSollZeiten"
        Me.cSollZeiten.ReadOnly = True
        Me.cSollZeiten.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cSollZeiten.Width = 106
        '
        'cSollZeit
        '
        Me.cSollZeit.DataPropertyName = "Tagessoll"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "F2"
        Me.cSollZeit.DefaultCellStyle = DataGridViewCellStyle13
        Me.cSollZeit.HeaderText = "Soll"
        Me.cSollZeit.MinimumWidth = 30
        Me.cSollZeit.Name = "cSollZeit"
        Me.cSollZeit.ReadOnly = True
        Me.cSollZeit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cSollZeit.Width = 30
        '
        'cISTZeiten
        '
        Me.cISTZeiten.DataPropertyName = "ISTZeiten"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cISTZeiten.DefaultCellStyle = DataGridViewCellStyle14
        Me.cISTZeiten.HeaderText = "IST Arbeitszeit"
        Me.cISTZeiten.Name = "cISTZeiten"
        Me.cISTZeiten.ReadOnly = True
        Me.cISTZeiten.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cISTZeiten.Width = 145
        '
        'cRealTimes
        '
        Me.cRealTimes.DataPropertyName = "Echtzeiten"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cRealTimes.DefaultCellStyle = DataGridViewCellStyle15
        Me.cRealTimes.HeaderText = "IST Arbeitszeit"
        Me.cRealTimes.Name = "cRealTimes"
        Me.cRealTimes.ReadOnly = True
        Me.cRealTimes.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cISTZeit
        '
        Me.cISTZeit.DataPropertyName = "TagesIST"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "F2"
        Me.cISTZeit.DefaultCellStyle = DataGridViewCellStyle16
        Me.cISTZeit.HeaderText = "Ist"
        Me.cISTZeit.MinimumWidth = 30
        Me.cISTZeit.Name = "cISTZeit"
        Me.cISTZeit.ReadOnly = True
        Me.cISTZeit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cISTZeit.Width = 30
        '
        'cDiff
        '
        Me.cDiff.DataPropertyName = "Diff"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "F2"
        Me.cDiff.DefaultCellStyle = DataGridViewCellStyle17
        Me.cDiff.HeaderText = "Diff"
        Me.cDiff.Name = "cDiff"
        Me.cDiff.ReadOnly = True
        Me.cDiff.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDiff.Width = 88
        '
        'cDiff2
        '
        Me.cDiff2.DataPropertyName = "Diff_Minutes"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cDiff2.DefaultCellStyle = DataGridViewCellStyle18
        Me.cDiff2.HeaderText = "Diff (h:mm)"
        Me.cDiff2.MinimumWidth = 30
        Me.cDiff2.Name = "cDiff2"
        Me.cDiff2.ReadOnly = True
        Me.cDiff2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDiff2.Visible = False
        '
        'cDiffNeg
        '
        Me.cDiffNeg.DataPropertyName = "Diff_Neg"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.ForeColor = System.Drawing.Color.Red
        DataGridViewCellStyle20.Format = "F2"
        Me.cDiffNeg.DefaultCellStyle = DataGridViewCellStyle20
        Me.cDiffNeg.HeaderText = "Diff -"
        Me.cDiffNeg.Name = "cDiffNeg"
        Me.cDiffNeg.ReadOnly = True
        Me.cDiffNeg.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDiffNeg.Visible = False
        '
        'cDiffPos
        '
        Me.cDiffPos.DataPropertyName = "Diff_Pos"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "F2"
        Me.cDiffPos.DefaultCellStyle = DataGridViewCellStyle21
        Me.cDiffPos.HeaderText = "Diff +"
        Me.cDiffPos.Name = "cDiffPos"
        Me.cDiffPos.ReadOnly = True
        Me.cDiffPos.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDiffPos.Visible = False
        '
        'cVacPerDay
        '
        Me.cVacPerDay.DataPropertyName = "VacPerDay"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.ForeColor = System.Drawing.Color.Red
        DataGridViewCellStyle22.Format = "F2"
        Me.cVacPerDay.DefaultCellStyle = DataGridViewCellStyle22
        Me.cVacPerDay.HeaderText = "Url"
        Me.cVacPerDay.Name = "cVacPerDay"
        Me.cVacPerDay.ReadOnly = True
        Me.cVacPerDay.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cVacPerDay.Visible = False
        '
        'cND
        '
        Me.cND.DataPropertyName = "ND"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cND.DefaultCellStyle = DataGridViewCellStyle23
        Me.cND.HeaderText = "ND"
        Me.cND.Name = "cND"
        Me.cND.ReadOnly = True
        Me.cND.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cND.Visible = False
        '
        'cKorrWarn
        '
        Me.cKorrWarn.DataPropertyName = "ManKorr"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.Format = "F2"
        Me.cKorrWarn.DefaultCellStyle = DataGridViewCellStyle24
        Me.cKorrWarn.HeaderText = "Buch"
        Me.cKorrWarn.Name = "cKorrWarn"
        Me.cKorrWarn.ReadOnly = True
        Me.cKorrWarn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cKorrWarn.Visible = False
        '
        'cComment
        '
        Me.cComment.DataPropertyName = "Kommentar"
        Me.cComment.HeaderText = "Kommentar"
        Me.cComment.Name = "cComment"
        Me.cComment.ReadOnly = True
        Me.cComment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cComment.Visible = False
        '
        'cWochSum
        '
        Me.cWochSum.DataPropertyName = "WochSum"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle25.Format = "F2"
        Me.cWochSum.DefaultCellStyle = DataGridViewCellStyle25
        Me.cWochSum.HeaderText = "Σ Woche"
        Me.cWochSum.Name = "cWochSum"
        Me.cWochSum.ReadOnly = True
        Me.cWochSum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cWochSum.Visible = False
        Me.cWochSum.Width = 70
        '
        'cStatus
        '
        Me.cStatus.DataPropertyName = "Status"
        Me.cStatus.HeaderText = "hidden_Status"
        Me.cStatus.Name = "cStatus"
        Me.cStatus.ReadOnly = True
        Me.cStatus.Visible = False
        '
        'cmDatagrid
        '
        Me.cmDatagrid.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cmDatagrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miEditDay, Me.ToolStripMenuItem3, Me.miSetNachtdienst, Me.miEditFees, Me.ToolStripMenuItem2, Me.miAddManCorr, Me.miShowManCorr})
        Me.cmDatagrid.Name = "cmDatagrid"
        Me.cmDatagrid.Size = New System.Drawing.Size(267, 126)
        '
        'miEditDay
        '
        Me.miEditDay.Image = My.Resources.ApoM_Icons.appointment_new
        Me.miEditDay.Name = "miEditDay"
        Me.miEditDay.Size = New System.Drawing.Size(266, 22)
        Me.miEditDay.Text = "&Tag bearbeiten"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(263, 6)
        '
        'miSetNachtdienst
        '
        Me.miSetNachtdienst.Image = My.Resources.ApoM_Icons.nachtdienst
        Me.miSetNachtdienst.Name = "miSetNachtdienst"
        Me.miSetNachtdienst.Size = New System.Drawing.Size(266, 22)
        Me.miSetNachtdienst.Text = "Nachtdienst zuweisen/löschen"
        '
        'miEditFees
        '
        Me.miEditFees.Image = My.Resources.ApoM_Icons.nachtdienst
        Me.miEditFees.Name = "miEditFees"
        Me.miEditFees.Size = New System.Drawing.Size(266, 22)
        Me.miEditFees.Text = "Gebühren bearbeiten"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(263, 6)
        '
        'miAddManCorr
        '
        Me.miAddManCorr.Image = My.Resources.ApoM_Icons.list_add
        Me.miAddManCorr.Name = "miAddManCorr"
        Me.miAddManCorr.Size = New System.Drawing.Size(266, 22)
        Me.miAddManCorr.Text = "Manuelle Buchung hinzufügen"
        '
        'miShowManCorr
        '
        Me.miShowManCorr.Image = My.Resources.ApoM_Icons.appointments_new
        Me.miShowManCorr.Name = "miShowManCorr"
        Me.miShowManCorr.Size = New System.Drawing.Size(266, 22)
        Me.miShowManCorr.Text = "Buchungen anzeigen"
        '
        'bwKontoBlock
        '
        Me.bwKontoBlock.WorkerSupportsCancellation = True
        '
        'tDelayKontoblock
        '
        Me.tDelayKontoblock.Interval = 1000
        '
        'ssFooter
        '
        Me.ssFooter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblStatus, Me.tslblInfoLeft, Me.tslblInfoRight})
        Me.ssFooter.Location = New System.Drawing.Point(3, 574)
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.Size = New System.Drawing.Size(770, 23)
        Me.ssFooter.TabIndex = 76
        Me.ssFooter.Text = "StatusStrip1"
        '
        'tslblStatus
        '
        Me.tslblStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tslblStatus.Name = "tslblStatus"
        Me.tslblStatus.Size = New System.Drawing.Size(80, 18)
        Me.tslblStatus.Text = "[Fußnoten]"
        Me.tslblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tslblInfoLeft
        '
        Me.tslblInfoLeft.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tslblInfoLeft.Name = "tslblInfoLeft"
        Me.tslblInfoLeft.Size = New System.Drawing.Size(337, 18)
        Me.tslblInfoLeft.Spring = True
        Me.tslblInfoLeft.Text = "[Links] Vormonat"
        '
        'tslblInfoRight
        '
        Me.tslblInfoRight.Name = "tslblInfoRight"
        Me.tslblInfoRight.Size = New System.Drawing.Size(337, 18)
        Me.tslblInfoRight.Spring = True
        Me.tslblInfoRight.Text = "[Rechts] Folgemonat"
        '
        'tsEdit
        '
        Me.tsEdit.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsEdit.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdEdit, Me.tscmdNachtdienst, Me.tscmdFees})
        Me.tsEdit.Location = New System.Drawing.Point(3, 194)
        Me.tsEdit.Name = "tsEdit"
        Me.tsEdit.Size = New System.Drawing.Size(770, 25)
        Me.tsEdit.TabIndex = 77
        Me.tsEdit.Text = "ToolStrip1"
        '
        'tscmdEdit
        '
        Me.tscmdEdit.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdEdit.Image = My.Resources.ApoM_Icons.edit
        Me.tscmdEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdEdit.Name = "tscmdEdit"
        Me.tscmdEdit.Size = New System.Drawing.Size(96, 22)
        Me.tscmdEdit.Text = "&Bearbeiten"
        Me.tscmdEdit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdNachtdienst
        '
        Me.tscmdNachtdienst.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdNachtdienst.Image = My.Resources.ApoM_Icons.nachtdienst
        Me.tscmdNachtdienst.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdNachtdienst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdNachtdienst.Name = "tscmdNachtdienst"
        Me.tscmdNachtdienst.Size = New System.Drawing.Size(166, 22)
        Me.tscmdNachtdienst.Text = "&Nachtdienst zuweisen"
        Me.tscmdNachtdienst.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdFees
        '
        Me.tscmdFees.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdFees.Image = My.Resources.ApoM_Icons.nachtdienst
        Me.tscmdFees.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdFees.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdFees.Name = "tscmdFees"
        Me.tscmdFees.Size = New System.Drawing.Size(162, 22)
        Me.tscmdFees.Text = "&Gebühren bearbeiten"
        Me.tscmdFees.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 219)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgZeittafel)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgBuchungen)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgData)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(770, 355)
        Me.SplitContainer1.SplitterDistance = 275
        Me.SplitContainer1.TabIndex = 78
        '
        'dgBuchungen
        '
        Me.dgBuchungen.AllowUserToAddRows = False
        Me.dgBuchungen.AllowUserToDeleteRows = False
        Me.dgBuchungen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgBuchungen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgBuchungen.Location = New System.Drawing.Point(731, 36)
        Me.dgBuchungen.Name = "dgBuchungen"
        Me.dgBuchungen.ReadOnly = True
        Me.dgBuchungen.Size = New System.Drawing.Size(39, 40)
        Me.dgBuchungen.TabIndex = 79
        Me.dgBuchungen.TabStop = False
        Me.dgBuchungen.Visible = False
        '
        'dgData
        '
        Me.dgData.AllowUserToAddRows = False
        Me.dgData.AllowUserToDeleteRows = False
        Me.dgData.AllowUserToResizeRows = False
        Me.dgData.BackgroundColor = System.Drawing.Color.White
        Me.dgData.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cMinAnz, Me.cName, Me.cValue})
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle31.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle31.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle31.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle31.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgData.DefaultCellStyle = DataGridViewCellStyle31
        Me.dgData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgData.Location = New System.Drawing.Point(272, 0)
        Me.dgData.Name = "dgData"
        Me.dgData.ReadOnly = True
        Me.dgData.RowHeadersVisible = False
        Me.dgData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgData.Size = New System.Drawing.Size(498, 76)
        Me.dgData.TabIndex = 1
        '
        'cID
        '
        Me.cID.DataPropertyName = "gID"
        DataGridViewCellStyle32.NullValue = "0"
        Me.cID.DefaultCellStyle = DataGridViewCellStyle32
        Me.cID.HeaderText = "gID"
        Me.cID.Name = "cID"
        Me.cID.ReadOnly = True
        Me.cID.Visible = False
        '
        'cMinAnz
        '
        Me.cMinAnz.DataPropertyName = "Kurz"
        Me.cMinAnz.HeaderText = "Kurz"
        Me.cMinAnz.MaxInputLength = 7
        Me.cMinAnz.Name = "cMinAnz"
        Me.cMinAnz.ReadOnly = True
        '
        'cName
        '
        Me.cName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cName.DataPropertyName = "Name"
        Me.cName.HeaderText = "Gebühr"
        Me.cName.MaxInputLength = 35
        Me.cName.Name = "cName"
        Me.cName.ReadOnly = True
        '
        'cValue
        '
        Me.cValue.DataPropertyName = "Anzahl"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle36.Format = "N0"
        DataGridViewCellStyle36.NullValue = "0"
        Me.cValue.DefaultCellStyle = DataGridViewCellStyle36
        Me.cValue.HeaderText = "Anzahl"
        Me.cValue.MaxInputLength = 3
        Me.cValue.Name = "cValue"
        Me.cValue.ReadOnly = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lblND, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblNDValueDesc, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblBDValueDesc, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblNDValue, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblBDValue, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblNDValueDesc2, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblBDValueDesc2, 3, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(272, 76)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'lblND
        '
        Me.lblND.AutoSize = True
        Me.lblND.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblND, 3)
        Me.lblND.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblND.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblND.Location = New System.Drawing.Point(18, 0)
        Me.lblND.Name = "lblND"
        Me.lblND.Padding = New System.Windows.Forms.Padding(3)
        Me.lblND.Size = New System.Drawing.Size(236, 22)
        Me.lblND.TabIndex = 20
        Me.lblND.Text = "Bereitschaft und Nachtdienste"
        Me.lblND.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNDValueDesc
        '
        Me.lblNDValueDesc.AutoSize = True
        Me.lblNDValueDesc.Location = New System.Drawing.Point(16, 48)
        Me.lblNDValueDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblNDValueDesc.Name = "lblNDValueDesc"
        Me.lblNDValueDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblNDValueDesc.Size = New System.Drawing.Size(96, 20)
        Me.lblNDValueDesc.TabIndex = 4
        Me.lblNDValueDesc.Text = "Nachtdienste"
        '
        'lblBDValueDesc
        '
        Me.lblBDValueDesc.AutoSize = True
        Me.lblBDValueDesc.Location = New System.Drawing.Point(16, 24)
        Me.lblBDValueDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblBDValueDesc.Name = "lblBDValueDesc"
        Me.lblBDValueDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblBDValueDesc.Size = New System.Drawing.Size(152, 20)
        Me.lblBDValueDesc.TabIndex = 79
        Me.lblBDValueDesc.Text = "Bereitschaft (ausbez.)"
        '
        'lblNDValue
        '
        Me.lblNDValue.AutoSize = True
        Me.lblNDValue.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblNDValue.Location = New System.Drawing.Point(170, 48)
        Me.lblNDValue.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblNDValue.Name = "lblNDValue"
        Me.lblNDValue.Padding = New System.Windows.Forms.Padding(3)
        Me.lblNDValue.Size = New System.Drawing.Size(41, 20)
        Me.lblNDValue.TabIndex = 79
        Me.lblNDValue.Text = "0"
        Me.lblNDValue.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblBDValue
        '
        Me.lblBDValue.AutoSize = True
        Me.lblBDValue.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBDValue.Location = New System.Drawing.Point(170, 24)
        Me.lblBDValue.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblBDValue.Name = "lblBDValue"
        Me.lblBDValue.Padding = New System.Windows.Forms.Padding(3)
        Me.lblBDValue.Size = New System.Drawing.Size(41, 20)
        Me.lblBDValue.TabIndex = 79
        Me.lblBDValue.Text = "0,00"
        Me.lblBDValue.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNDValueDesc2
        '
        Me.lblNDValueDesc2.AutoSize = True
        Me.lblNDValueDesc2.Location = New System.Drawing.Point(213, 48)
        Me.lblNDValueDesc2.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblNDValueDesc2.Name = "lblNDValueDesc2"
        Me.lblNDValueDesc2.Padding = New System.Windows.Forms.Padding(3)
        Me.lblNDValueDesc2.Size = New System.Drawing.Size(43, 20)
        Me.lblNDValueDesc2.TabIndex = 81
        Me.lblNDValueDesc2.Text = "Tage"
        '
        'lblBDValueDesc2
        '
        Me.lblBDValueDesc2.AutoSize = True
        Me.lblBDValueDesc2.Location = New System.Drawing.Point(213, 24)
        Me.lblBDValueDesc2.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblBDValueDesc2.Name = "lblBDValueDesc2"
        Me.lblBDValueDesc2.Padding = New System.Windows.Forms.Padding(3)
        Me.lblBDValueDesc2.Size = New System.Drawing.Size(21, 20)
        Me.lblBDValueDesc2.TabIndex = 80
        Me.lblBDValueDesc2.Text = "h"
        '
        'frmMonatszettel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(776, 600)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tsEdit)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.tsHeader)
        Me.Controls.Add(Me.ssFooter)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Pinbox
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.edit_paste
        Me.KeyPreview = True
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(650, 100)
        Me.Name = "frmMonatszettel"
        Me.Text = "Monatszettel"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.ssFooter, 0)
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.Controls.SetChildIndex(Me.tsEdit, 0)
        Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.dgAbwKonten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        CType(Me.dgZeittafel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmDatagrid.ResumeLayout(False)
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        Me.tsEdit.ResumeLayout(False)
        Me.tsEdit.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgBuchungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
