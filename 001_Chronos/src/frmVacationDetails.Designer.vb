<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVacationDetails
    Inherits ATFormEx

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVacationDetails))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdSave = New System.Windows.Forms.ToolStripButton()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdFirst = New System.Windows.Forms.ToolStripButton()
        Me.tscmdBack = New System.Windows.Forms.ToolStripButton()
        Me.tslblCurrentYear = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdForward = New System.Windows.Forms.ToolStripButton()
        Me.tscmdLast = New System.Windows.Forms.ToolStripButton()
        Me.tscmdAddYear = New System.Windows.Forms.ToolStripButton()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.lblTrunkEndValue = New System.Windows.Forms.Label()
        Me.lblTrunkEndValueDesc = New System.Windows.Forms.Label()
        Me.lblVacYearVacWeeksDesc = New System.Windows.Forms.Label()
        Me.lblUserVacInfo = New System.Windows.Forms.Label()
        Me.lblATStartDesc = New System.Windows.Forms.Label()
        Me.lblATStart = New System.Windows.Forms.Label()
        Me.lblAustrittDesc = New System.Windows.Forms.Label()
        Me.lblAustritt = New System.Windows.Forms.Label()
        Me.lblEintritt = New System.Windows.Forms.Label()
        Me.lblEintrittDesc = New System.Windows.Forms.Label()
        Me.dgDetails = New System.Windows.Forms.DataGridView()
        Me.cTyp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBeginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEnde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDays = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cAenderung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cNeuerURL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVerbrauch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRest = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cHeuer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSaldo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblYearVacInfo = New System.Windows.Forms.Label()
        Me.lblUebertragDesc = New System.Windows.Forms.Label()
        Me.lblUebertrag = New System.Windows.Forms.Label()
        Me.lblMonthAliqDesc = New System.Windows.Forms.Label()
        Me.lblNeuerAnspDesc = New System.Windows.Forms.Label()
        Me.lblMonthAliq = New System.Windows.Forms.Label()
        Me.lblNeuerAnsp = New System.Windows.Forms.Label()
        Me.lblGesamtDesc = New System.Windows.Forms.Label()
        Me.lblGesamt = New System.Windows.Forms.Label()
        Me.lblAnspEnde = New System.Windows.Forms.Label()
        Me.lblAnspEndeDesc = New System.Windows.Forms.Label()
        Me.lblAnspStartDesc = New System.Windows.Forms.Label()
        Me.lblAnspStart = New System.Windows.Forms.Label()
        Me.dgHeaders = New System.Windows.Forms.DataGridView()
        Me.cHeader1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cHeader2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cHeader3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblDurchDADesc = New System.Windows.Forms.Label()
        Me.lblRestDesc = New System.Windows.Forms.Label()
        Me.lblRest = New System.Windows.Forms.Label()
        Me.lblDurchDA = New System.Windows.Forms.Label()
        Me.lblVacYearStateDesc = New System.Windows.Forms.Label()
        Me.lblVacYearState = New System.Windows.Forms.Label()
        Me.lblVacYearVacWeeks = New System.Windows.Forms.Label()
        Me.lblInfoUnknownStart = New System.Windows.Forms.Label()
        Me.ssFooter = New System.Windows.Forms.StatusStrip()
        Me.tslblWarnings = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblInfoFirst = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblInfoBack = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblInfoForward = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblInfoLast = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsActions = New System.Windows.Forms.ToolStrip()
        Me.tsdtpStartDesc = New System.Windows.Forms.ToolStripLabel()
        Me.tsdtpStart = New DRATEREX.DateSelectorItem()
        Me.tsdtpEndDesc = New System.Windows.Forms.ToolStripLabel()
        Me.tsdtpEnd = New DRATEREX.DateSelectorItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tscbTrunkYear = New System.Windows.Forms.ToolStripComboBox()
        Me.tscmdShowConsumtionAfterStichtag = New System.Windows.Forms.ToolStripButton()
        Me.tscmdInfo = New System.Windows.Forms.ToolStripButton()
        Me.tsHeader.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        CType(Me.dgDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgHeaders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssFooter.SuspendLayout()
        Me.tsActions.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.tscmdPrint, Me.ToolStripSeparator1, Me.tscmdSave, Me.tslblUsername, Me.ToolStripSeparator2, Me.tscmdFirst, Me.tscmdBack, Me.tslblCurrentYear, Me.tscmdForward, Me.tscmdLast, Me.tscmdAddYear})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(923, 39)
        Me.tsHeader.TabIndex = 87
        Me.tsHeader.Text = "ToolStrip1"
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdRefresh.Image = CType(resources.GetObject("tscmdRefresh.Image"), System.Drawing.Image)
        Me.tscmdRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Size = New System.Drawing.Size(36, 36)
        Me.tscmdRefresh.Text = "&Aktualisieren"
        Me.tscmdRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdPrint
        '
        Me.tscmdPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdPrint.Image = CType(resources.GetObject("tscmdPrint.Image"), System.Drawing.Image)
        Me.tscmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Size = New System.Drawing.Size(36, 36)
        Me.tscmdPrint.Text = "&Drucken"
        Me.tscmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        Me.ToolStripSeparator1.Visible = False
        '
        'tscmdSave
        '
        Me.tscmdSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdSave.Image = CType(resources.GetObject("tscmdSave.Image"), System.Drawing.Image)
        Me.tscmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdSave.Name = "tscmdSave"
        Me.tscmdSave.Size = New System.Drawing.Size(105, 36)
        Me.tscmdSave.Text = "&Speichern"
        Me.tscmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tscmdSave.Visible = False
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = CType(resources.GetObject("tslblUsername.Image"), System.Drawing.Image)
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(118, 36)
        Me.tslblUsername.Text = "Erika Beispiel"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdFirst
        '
        Me.tscmdFirst.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdFirst.Image = CType(resources.GetObject("tscmdFirst.Image"), System.Drawing.Image)
        Me.tscmdFirst.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdFirst.Name = "tscmdFirst"
        Me.tscmdFirst.Size = New System.Drawing.Size(36, 36)
        Me.tscmdFirst.Text = "Erstes jahr"
        '
        'tscmdBack
        '
        Me.tscmdBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdBack.Image = CType(resources.GetObject("tscmdBack.Image"), System.Drawing.Image)
        Me.tscmdBack.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdBack.Name = "tscmdBack"
        Me.tscmdBack.Size = New System.Drawing.Size(36, 36)
        Me.tscmdBack.Text = "Zurückblättern"
        '
        'tslblCurrentYear
        '
        Me.tslblCurrentYear.Font = New System.Drawing.Font("Verdana", 11.0!)
        Me.tslblCurrentYear.Image = CType(resources.GetObject("tslblCurrentYear.Image"), System.Drawing.Image)
        Me.tslblCurrentYear.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tslblCurrentYear.Name = "tslblCurrentYear"
        Me.tslblCurrentYear.Size = New System.Drawing.Size(194, 36)
        Me.tslblCurrentYear.Text = "aktuelles Urlaubsjahr"
        '
        'tscmdForward
        '
        Me.tscmdForward.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdForward.Image = CType(resources.GetObject("tscmdForward.Image"), System.Drawing.Image)
        Me.tscmdForward.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdForward.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdForward.Name = "tscmdForward"
        Me.tscmdForward.Size = New System.Drawing.Size(36, 36)
        Me.tscmdForward.Text = "Vorblättern"
        '
        'tscmdLast
        '
        Me.tscmdLast.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdLast.Image = CType(resources.GetObject("tscmdLast.Image"), System.Drawing.Image)
        Me.tscmdLast.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdLast.Name = "tscmdLast"
        Me.tscmdLast.Size = New System.Drawing.Size(36, 36)
        Me.tscmdLast.Text = "Jüngstes Jahr"
        '
        'tscmdAddYear
        '
        Me.tscmdAddYear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdAddYear.Image = CType(resources.GetObject("tscmdAddYear.Image"), System.Drawing.Image)
        Me.tscmdAddYear.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdAddYear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdAddYear.Name = "tscmdAddYear"
        Me.tscmdAddYear.Size = New System.Drawing.Size(36, 36)
        Me.tscmdAddYear.Text = "Weiteres Jahr laden"
        '
        'tlpMain
        '
        Me.tlpMain.AutoScroll = True
        Me.tlpMain.ColumnCount = 10
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.lblTrunkEndValue, 8, 4)
        Me.tlpMain.Controls.Add(Me.lblTrunkEndValueDesc, 7, 4)
        Me.tlpMain.Controls.Add(Me.lblVacYearVacWeeksDesc, 5, 3)
        Me.tlpMain.Controls.Add(Me.lblUserVacInfo, 0, 0)
        Me.tlpMain.Controls.Add(Me.lblATStartDesc, 0, 1)
        Me.tlpMain.Controls.Add(Me.lblATStart, 1, 1)
        Me.tlpMain.Controls.Add(Me.lblAustrittDesc, 0, 3)
        Me.tlpMain.Controls.Add(Me.lblAustritt, 1, 3)
        Me.tlpMain.Controls.Add(Me.lblEintritt, 1, 2)
        Me.tlpMain.Controls.Add(Me.lblEintrittDesc, 0, 2)
        Me.tlpMain.Controls.Add(Me.dgDetails, 0, 6)
        Me.tlpMain.Controls.Add(Me.lblYearVacInfo, 5, 0)
        Me.tlpMain.Controls.Add(Me.lblUebertragDesc, 2, 1)
        Me.tlpMain.Controls.Add(Me.lblUebertrag, 3, 1)
        Me.tlpMain.Controls.Add(Me.lblMonthAliqDesc, 2, 3)
        Me.tlpMain.Controls.Add(Me.lblNeuerAnspDesc, 2, 2)
        Me.tlpMain.Controls.Add(Me.lblMonthAliq, 3, 3)
        Me.tlpMain.Controls.Add(Me.lblNeuerAnsp, 3, 2)
        Me.tlpMain.Controls.Add(Me.lblGesamtDesc, 7, 3)
        Me.tlpMain.Controls.Add(Me.lblGesamt, 8, 3)
        Me.tlpMain.Controls.Add(Me.lblAnspEnde, 8, 2)
        Me.tlpMain.Controls.Add(Me.lblAnspEndeDesc, 7, 2)
        Me.tlpMain.Controls.Add(Me.lblAnspStartDesc, 5, 2)
        Me.tlpMain.Controls.Add(Me.lblAnspStart, 6, 2)
        Me.tlpMain.Controls.Add(Me.dgHeaders, 0, 5)
        Me.tlpMain.Controls.Add(Me.lblDurchDADesc, 7, 1)
        Me.tlpMain.Controls.Add(Me.lblRestDesc, 5, 1)
        Me.tlpMain.Controls.Add(Me.lblRest, 6, 1)
        Me.tlpMain.Controls.Add(Me.lblDurchDA, 8, 1)
        Me.tlpMain.Controls.Add(Me.lblVacYearStateDesc, 5, 4)
        Me.tlpMain.Controls.Add(Me.lblVacYearState, 6, 4)
        Me.tlpMain.Controls.Add(Me.lblVacYearVacWeeks, 6, 3)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(3, 94)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 8
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.Size = New System.Drawing.Size(923, 316)
        Me.tlpMain.TabIndex = 88
        '
        'lblTrunkEndValue
        '
        Me.lblTrunkEndValue.AutoSize = True
        Me.lblTrunkEndValue.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTrunkEndValue.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrunkEndValue.Location = New System.Drawing.Point(609, 96)
        Me.lblTrunkEndValue.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblTrunkEndValue.Name = "lblTrunkEndValue"
        Me.lblTrunkEndValue.Padding = New System.Windows.Forms.Padding(3)
        Me.lblTrunkEndValue.Size = New System.Drawing.Size(44, 20)
        Me.lblTrunkEndValue.TabIndex = 91
        Me.lblTrunkEndValue.Text = "0,00"
        Me.lblTrunkEndValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTrunkEndValueDesc
        '
        Me.lblTrunkEndValueDesc.AutoSize = True
        Me.lblTrunkEndValueDesc.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrunkEndValueDesc.Location = New System.Drawing.Point(495, 96)
        Me.lblTrunkEndValueDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblTrunkEndValueDesc.Name = "lblTrunkEndValueDesc"
        Me.lblTrunkEndValueDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblTrunkEndValueDesc.Size = New System.Drawing.Size(97, 20)
        Me.lblTrunkEndValueDesc.TabIndex = 91
        Me.lblTrunkEndValueDesc.Text = "Aliquotierung:"
        '
        'lblVacYearVacWeeksDesc
        '
        Me.lblVacYearVacWeeksDesc.AutoSize = True
        Me.lblVacYearVacWeeksDesc.Location = New System.Drawing.Point(339, 72)
        Me.lblVacYearVacWeeksDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblVacYearVacWeeksDesc.Name = "lblVacYearVacWeeksDesc"
        Me.lblVacYearVacWeeksDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblVacYearVacWeeksDesc.Size = New System.Drawing.Size(68, 20)
        Me.lblVacYearVacWeeksDesc.TabIndex = 91
        Me.lblVacYearVacWeeksDesc.Text = "Wochen:"
        '
        'lblUserVacInfo
        '
        Me.lblUserVacInfo.AutoSize = True
        Me.lblUserVacInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpMain.SetColumnSpan(Me.lblUserVacInfo, 4)
        Me.lblUserVacInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblUserVacInfo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserVacInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblUserVacInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblUserVacInfo.Name = "lblUserVacInfo"
        Me.lblUserVacInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.lblUserVacInfo.Size = New System.Drawing.Size(308, 22)
        Me.lblUserVacInfo.TabIndex = 0
        Me.lblUserVacInfo.Text = "Allgemeine Infos"
        Me.lblUserVacInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblATStartDesc
        '
        Me.lblATStartDesc.AutoSize = True
        Me.lblATStartDesc.Location = New System.Drawing.Point(1, 24)
        Me.lblATStartDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblATStartDesc.Name = "lblATStartDesc"
        Me.lblATStartDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblATStartDesc.Size = New System.Drawing.Size(49, 20)
        Me.lblATStartDesc.TabIndex = 3
        Me.lblATStartDesc.Text = "Start:"
        '
        'lblATStart
        '
        Me.lblATStart.AutoSize = True
        Me.lblATStart.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblATStart.Location = New System.Drawing.Point(67, 24)
        Me.lblATStart.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblATStart.Name = "lblATStart"
        Me.lblATStart.Padding = New System.Windows.Forms.Padding(3)
        Me.lblATStart.Size = New System.Drawing.Size(85, 20)
        Me.lblATStart.TabIndex = 4
        Me.lblATStart.Text = "01.01.2000"
        Me.lblATStart.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAustrittDesc
        '
        Me.lblAustrittDesc.AutoSize = True
        Me.lblAustrittDesc.Location = New System.Drawing.Point(1, 72)
        Me.lblAustrittDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblAustrittDesc.Name = "lblAustrittDesc"
        Me.lblAustrittDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblAustrittDesc.Size = New System.Drawing.Size(64, 20)
        Me.lblAustrittDesc.TabIndex = 2
        Me.lblAustrittDesc.Text = "Austritt:"
        '
        'lblAustritt
        '
        Me.lblAustritt.AutoSize = True
        Me.lblAustritt.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAustritt.Location = New System.Drawing.Point(67, 72)
        Me.lblAustritt.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblAustritt.Name = "lblAustritt"
        Me.lblAustritt.Padding = New System.Windows.Forms.Padding(3)
        Me.lblAustritt.Size = New System.Drawing.Size(85, 20)
        Me.lblAustritt.TabIndex = 6
        Me.lblAustritt.Text = "01.01.2000"
        Me.lblAustritt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEintritt
        '
        Me.lblEintritt.AutoSize = True
        Me.lblEintritt.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblEintritt.Location = New System.Drawing.Point(67, 48)
        Me.lblEintritt.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblEintritt.Name = "lblEintritt"
        Me.lblEintritt.Padding = New System.Windows.Forms.Padding(3)
        Me.lblEintritt.Size = New System.Drawing.Size(85, 20)
        Me.lblEintritt.TabIndex = 5
        Me.lblEintritt.Text = "01.01.2000"
        Me.lblEintritt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEintrittDesc
        '
        Me.lblEintrittDesc.AutoSize = True
        Me.lblEintrittDesc.Location = New System.Drawing.Point(1, 48)
        Me.lblEintrittDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblEintrittDesc.Name = "lblEintrittDesc"
        Me.lblEintrittDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblEintrittDesc.Size = New System.Drawing.Size(60, 20)
        Me.lblEintrittDesc.TabIndex = 1
        Me.lblEintrittDesc.Text = "Eintritt:"
        '
        'dgDetails
        '
        Me.dgDetails.AllowUserToAddRows = False
        Me.dgDetails.AllowUserToDeleteRows = False
        Me.dgDetails.AllowUserToResizeRows = False
        Me.dgDetails.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgDetails.BackgroundColor = System.Drawing.Color.White
        Me.dgDetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgDetails.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgDetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgDetails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cTyp, Me.cBeginn, Me.cEnde, Me.cDays, Me.cDA, Me.cAenderung, Me.cNeuerURL, Me.cVerbrauch, Me.cRest, Me.cHeuer, Me.cSaldo})
        Me.tlpMain.SetColumnSpan(Me.dgDetails, 10)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDetails.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgDetails.Location = New System.Drawing.Point(0, 165)
        Me.dgDetails.Margin = New System.Windows.Forms.Padding(0)
        Me.dgDetails.MultiSelect = False
        Me.dgDetails.Name = "dgDetails"
        Me.dgDetails.ReadOnly = True
        Me.dgDetails.RowHeadersVisible = False
        Me.dgDetails.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgDetails.Size = New System.Drawing.Size(923, 151)
        Me.dgDetails.TabIndex = 13
        '
        'cTyp
        '
        Me.cTyp.DataPropertyName = "Typ"
        Me.cTyp.HeaderText = "Typ"
        Me.cTyp.Name = "cTyp"
        Me.cTyp.ReadOnly = True
        Me.cTyp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cTyp.ToolTipText = "Typ"
        Me.cTyp.Width = 50
        '
        'cBeginn
        '
        Me.cBeginn.DataPropertyName = "Beginn"
        Me.cBeginn.HeaderText = "Beginn"
        Me.cBeginn.Name = "cBeginn"
        Me.cBeginn.ReadOnly = True
        Me.cBeginn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cBeginn.ToolTipText = "Beginn"
        Me.cBeginn.Width = 80
        '
        'cEnde
        '
        Me.cEnde.DataPropertyName = "Ende"
        Me.cEnde.HeaderText = "Ende"
        Me.cEnde.Name = "cEnde"
        Me.cEnde.ReadOnly = True
        Me.cEnde.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cEnde.ToolTipText = "Ende"
        Me.cEnde.Width = 80
        '
        'cDays
        '
        Me.cDays.DataPropertyName = "Tage"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle35.Format = "N0"
        DataGridViewCellStyle35.NullValue = Nothing
        Me.cDays.DefaultCellStyle = DataGridViewCellStyle35
        Me.cDays.DividerWidth = 2
        Me.cDays.HeaderText = "Tage"
        Me.cDays.Name = "cDays"
        Me.cDays.ReadOnly = True
        Me.cDays.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDays.ToolTipText = "Tage"
        Me.cDays.Width = 50
        '
        'cDA
        '
        Me.cDA.DataPropertyName = "DA"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle36.Format = "F2"
        Me.cDA.DefaultCellStyle = DataGridViewCellStyle36
        Me.cDA.HeaderText = "DA"
        Me.cDA.Name = "cDA"
        Me.cDA.ReadOnly = True
        Me.cDA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDA.ToolTipText = "Dienstausmaß"
        Me.cDA.Width = 50
        '
        'cAenderung
        '
        Me.cAenderung.DataPropertyName = "Änderung"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle37.Format = "F2"
        Me.cAenderung.DefaultCellStyle = DataGridViewCellStyle37
        Me.cAenderung.HeaderText = "Änd."
        Me.cAenderung.Name = "cAenderung"
        Me.cAenderung.ReadOnly = True
        Me.cAenderung.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cAenderung.ToolTipText = "Änderung"
        Me.cAenderung.Width = 50
        '
        'cNeuerURL
        '
        Me.cNeuerURL.DataPropertyName = "Neuer Url"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle38.Format = "F2"
        Me.cNeuerURL.DefaultCellStyle = DataGridViewCellStyle38
        Me.cNeuerURL.DividerWidth = 2
        Me.cNeuerURL.HeaderText = "Neu"
        Me.cNeuerURL.Name = "cNeuerURL"
        Me.cNeuerURL.ReadOnly = True
        Me.cNeuerURL.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cNeuerURL.ToolTipText = "Urlaub (neu)"
        Me.cNeuerURL.Width = 50
        '
        'cVerbrauch
        '
        Me.cVerbrauch.DataPropertyName = "Verbrauch"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "F2"
        Me.cVerbrauch.DefaultCellStyle = DataGridViewCellStyle12
        Me.cVerbrauch.HeaderText = "Verbr."
        Me.cVerbrauch.Name = "cVerbrauch"
        Me.cVerbrauch.ReadOnly = True
        Me.cVerbrauch.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cVerbrauch.ToolTipText = "Verbrauch"
        Me.cVerbrauch.Width = 50
        '
        'cRest
        '
        Me.cRest.DataPropertyName = "Rest"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "F2"
        Me.cRest.DefaultCellStyle = DataGridViewCellStyle13
        Me.cRest.HeaderText = "Rest"
        Me.cRest.Name = "cRest"
        Me.cRest.ReadOnly = True
        Me.cRest.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cRest.ToolTipText = "Resturlaub Vorjahr"
        Me.cRest.Width = 50
        '
        'cHeuer
        '
        Me.cHeuer.DataPropertyName = "Heuer"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "F2"
        Me.cHeuer.DefaultCellStyle = DataGridViewCellStyle14
        Me.cHeuer.HeaderText = "Heuer"
        Me.cHeuer.Name = "cHeuer"
        Me.cHeuer.ReadOnly = True
        Me.cHeuer.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cHeuer.ToolTipText = "Resturlaub Heuer"
        Me.cHeuer.Width = 50
        '
        'cSaldo
        '
        Me.cSaldo.DataPropertyName = "Saldo"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "F2"
        Me.cSaldo.DefaultCellStyle = DataGridViewCellStyle15
        Me.cSaldo.HeaderText = "Saldo"
        Me.cSaldo.Name = "cSaldo"
        Me.cSaldo.ReadOnly = True
        Me.cSaldo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cSaldo.ToolTipText = "Saldo Resturlaub"
        Me.cSaldo.Width = 50
        '
        'lblYearVacInfo
        '
        Me.lblYearVacInfo.AutoSize = True
        Me.lblYearVacInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpMain.SetColumnSpan(Me.lblYearVacInfo, 4)
        Me.lblYearVacInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblYearVacInfo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYearVacInfo.Location = New System.Drawing.Point(338, 0)
        Me.lblYearVacInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblYearVacInfo.Name = "lblYearVacInfo"
        Me.lblYearVacInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.lblYearVacInfo.Size = New System.Drawing.Size(316, 22)
        Me.lblYearVacInfo.TabIndex = 19
        Me.lblYearVacInfo.Text = "Urlaubsjahr Infos"
        Me.lblYearVacInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblUebertragDesc
        '
        Me.lblUebertragDesc.AutoSize = True
        Me.lblUebertragDesc.Location = New System.Drawing.Point(154, 24)
        Me.lblUebertragDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblUebertragDesc.Name = "lblUebertragDesc"
        Me.lblUebertragDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblUebertragDesc.Size = New System.Drawing.Size(74, 20)
        Me.lblUebertragDesc.TabIndex = 10
        Me.lblUebertragDesc.Text = "Übertrag:"
        '
        'lblUebertrag
        '
        Me.lblUebertrag.AutoSize = True
        Me.lblUebertrag.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblUebertrag.Location = New System.Drawing.Point(254, 24)
        Me.lblUebertrag.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblUebertrag.Name = "lblUebertrag"
        Me.lblUebertrag.Padding = New System.Windows.Forms.Padding(3)
        Me.lblUebertrag.Size = New System.Drawing.Size(53, 20)
        Me.lblUebertrag.TabIndex = 9
        Me.lblUebertrag.Text = "0,00"
        Me.lblUebertrag.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMonthAliqDesc
        '
        Me.lblMonthAliqDesc.AutoSize = True
        Me.lblMonthAliqDesc.Location = New System.Drawing.Point(154, 72)
        Me.lblMonthAliqDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblMonthAliqDesc.Name = "lblMonthAliqDesc"
        Me.lblMonthAliqDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblMonthAliqDesc.Size = New System.Drawing.Size(95, 20)
        Me.lblMonthAliqDesc.TabIndex = 7
        Me.lblMonthAliqDesc.Text = "Aliq. Monate:"
        '
        'lblNeuerAnspDesc
        '
        Me.lblNeuerAnspDesc.AutoSize = True
        Me.lblNeuerAnspDesc.Location = New System.Drawing.Point(154, 48)
        Me.lblNeuerAnspDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblNeuerAnspDesc.Name = "lblNeuerAnspDesc"
        Me.lblNeuerAnspDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblNeuerAnspDesc.Size = New System.Drawing.Size(98, 20)
        Me.lblNeuerAnspDesc.TabIndex = 11
        Me.lblNeuerAnspDesc.Text = "Neuer Anspr.:"
        '
        'lblMonthAliq
        '
        Me.lblMonthAliq.AutoSize = True
        Me.lblMonthAliq.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMonthAliq.Location = New System.Drawing.Point(254, 72)
        Me.lblMonthAliq.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblMonthAliq.Name = "lblMonthAliq"
        Me.lblMonthAliq.Padding = New System.Windows.Forms.Padding(3)
        Me.lblMonthAliq.Size = New System.Drawing.Size(53, 20)
        Me.lblMonthAliq.TabIndex = 8
        Me.lblMonthAliq.Text = "1"
        Me.lblMonthAliq.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNeuerAnsp
        '
        Me.lblNeuerAnsp.AutoSize = True
        Me.lblNeuerAnsp.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblNeuerAnsp.Location = New System.Drawing.Point(254, 48)
        Me.lblNeuerAnsp.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblNeuerAnsp.Name = "lblNeuerAnsp"
        Me.lblNeuerAnsp.Padding = New System.Windows.Forms.Padding(3)
        Me.lblNeuerAnsp.Size = New System.Drawing.Size(53, 20)
        Me.lblNeuerAnsp.TabIndex = 12
        Me.lblNeuerAnsp.Text = "01.01."
        Me.lblNeuerAnsp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGesamtDesc
        '
        Me.lblGesamtDesc.AutoSize = True
        Me.lblGesamtDesc.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGesamtDesc.Location = New System.Drawing.Point(495, 72)
        Me.lblGesamtDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblGesamtDesc.Name = "lblGesamtDesc"
        Me.lblGesamtDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblGesamtDesc.Size = New System.Drawing.Size(55, 20)
        Me.lblGesamtDesc.TabIndex = 90
        Me.lblGesamtDesc.Text = "Saldo:"
        '
        'lblGesamt
        '
        Me.lblGesamt.AutoSize = True
        Me.lblGesamt.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblGesamt.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGesamt.Location = New System.Drawing.Point(609, 72)
        Me.lblGesamt.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblGesamt.Name = "lblGesamt"
        Me.lblGesamt.Padding = New System.Windows.Forms.Padding(3)
        Me.lblGesamt.Size = New System.Drawing.Size(44, 20)
        Me.lblGesamt.TabIndex = 90
        Me.lblGesamt.Text = "0,00"
        Me.lblGesamt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAnspEnde
        '
        Me.lblAnspEnde.AutoSize = True
        Me.lblAnspEnde.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAnspEnde.Location = New System.Drawing.Point(609, 48)
        Me.lblAnspEnde.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblAnspEnde.Name = "lblAnspEnde"
        Me.lblAnspEnde.Padding = New System.Windows.Forms.Padding(3)
        Me.lblAnspEnde.Size = New System.Drawing.Size(44, 20)
        Me.lblAnspEnde.TabIndex = 18
        Me.lblAnspEnde.Text = "0,00"
        Me.lblAnspEnde.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAnspEndeDesc
        '
        Me.lblAnspEndeDesc.AutoSize = True
        Me.lblAnspEndeDesc.Location = New System.Drawing.Point(495, 48)
        Me.lblAnspEndeDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblAnspEndeDesc.Name = "lblAnspEndeDesc"
        Me.lblAnspEndeDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblAnspEndeDesc.Size = New System.Drawing.Size(112, 20)
        Me.lblAnspEndeDesc.TabIndex = 17
        Me.lblAnspEndeDesc.Text = "Anspruch Ende:"
        '
        'lblAnspStartDesc
        '
        Me.lblAnspStartDesc.AutoSize = True
        Me.lblAnspStartDesc.Location = New System.Drawing.Point(339, 48)
        Me.lblAnspStartDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblAnspStartDesc.Name = "lblAnspStartDesc"
        Me.lblAnspStartDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblAnspStartDesc.Size = New System.Drawing.Size(111, 20)
        Me.lblAnspStartDesc.TabIndex = 15
        Me.lblAnspStartDesc.Text = "Anspruch Start:"
        '
        'lblAnspStart
        '
        Me.lblAnspStart.AutoSize = True
        Me.lblAnspStart.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAnspStart.Location = New System.Drawing.Point(452, 48)
        Me.lblAnspStart.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblAnspStart.Name = "lblAnspStart"
        Me.lblAnspStart.Padding = New System.Windows.Forms.Padding(3)
        Me.lblAnspStart.Size = New System.Drawing.Size(41, 20)
        Me.lblAnspStart.TabIndex = 16
        Me.lblAnspStart.Text = "0,00"
        Me.lblAnspStart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgHeaders
        '
        Me.dgHeaders.AllowUserToAddRows = False
        Me.dgHeaders.AllowUserToDeleteRows = False
        Me.dgHeaders.AllowUserToResizeColumns = False
        Me.dgHeaders.AllowUserToResizeRows = False
        Me.dgHeaders.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgHeaders.BackgroundColor = System.Drawing.Color.White
        Me.dgHeaders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgHeaders.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cHeader1, Me.cHeader2, Me.cHeader3})
        Me.tlpMain.SetColumnSpan(Me.dgHeaders, 10)
        Me.dgHeaders.Location = New System.Drawing.Point(0, 128)
        Me.dgHeaders.Margin = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.dgHeaders.Name = "dgHeaders"
        Me.dgHeaders.ReadOnly = True
        Me.dgHeaders.RowHeadersVisible = False
        Me.dgHeaders.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dgHeaders.Size = New System.Drawing.Size(923, 37)
        Me.dgHeaders.TabIndex = 91
        '
        'cHeader1
        '
        Me.cHeader1.DividerWidth = 2
        Me.cHeader1.HeaderText = "Zeitraum"
        Me.cHeader1.Name = "cHeader1"
        Me.cHeader1.ReadOnly = True
        Me.cHeader1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cHeader1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cHeader1.Width = 260
        '
        'cHeader2
        '
        Me.cHeader2.DividerWidth = 2
        Me.cHeader2.HeaderText = "Umrechnung des Anspruchs"
        Me.cHeader2.Name = "cHeader2"
        Me.cHeader2.ReadOnly = True
        Me.cHeader2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cHeader2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cHeader2.Width = 150
        '
        'cHeader3
        '
        Me.cHeader3.HeaderText = "Summenblock"
        Me.cHeader3.Name = "cHeader3"
        Me.cHeader3.ReadOnly = True
        Me.cHeader3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cHeader3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cHeader3.Width = 200
        '
        'lblDurchDADesc
        '
        Me.lblDurchDADesc.AutoSize = True
        Me.lblDurchDADesc.Location = New System.Drawing.Point(495, 24)
        Me.lblDurchDADesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblDurchDADesc.Name = "lblDurchDADesc"
        Me.lblDurchDADesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblDurchDADesc.Size = New System.Drawing.Size(108, 20)
        Me.lblDurchDADesc.TabIndex = 20
        Me.lblDurchDADesc.Text = "Durchschn. DA:"
        '
        'lblRestDesc
        '
        Me.lblRestDesc.AutoSize = True
        Me.lblRestDesc.Location = New System.Drawing.Point(339, 24)
        Me.lblRestDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblRestDesc.Name = "lblRestDesc"
        Me.lblRestDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblRestDesc.Size = New System.Drawing.Size(63, 20)
        Me.lblRestDesc.TabIndex = 89
        Me.lblRestDesc.Text = "Vorjahr:"
        '
        'lblRest
        '
        Me.lblRest.AutoSize = True
        Me.lblRest.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblRest.Location = New System.Drawing.Point(452, 24)
        Me.lblRest.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblRest.Name = "lblRest"
        Me.lblRest.Padding = New System.Windows.Forms.Padding(3)
        Me.lblRest.Size = New System.Drawing.Size(41, 20)
        Me.lblRest.TabIndex = 89
        Me.lblRest.Text = "0,00"
        Me.lblRest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDurchDA
        '
        Me.lblDurchDA.AutoSize = True
        Me.lblDurchDA.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDurchDA.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDurchDA.Location = New System.Drawing.Point(609, 24)
        Me.lblDurchDA.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblDurchDA.Name = "lblDurchDA"
        Me.lblDurchDA.Padding = New System.Windows.Forms.Padding(3)
        Me.lblDurchDA.Size = New System.Drawing.Size(44, 20)
        Me.lblDurchDA.TabIndex = 21
        Me.lblDurchDA.Text = "0,00"
        Me.lblDurchDA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVacYearStateDesc
        '
        Me.lblVacYearStateDesc.AutoSize = True
        Me.lblVacYearStateDesc.Location = New System.Drawing.Point(339, 96)
        Me.lblVacYearStateDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblVacYearStateDesc.Name = "lblVacYearStateDesc"
        Me.lblVacYearStateDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblVacYearStateDesc.Size = New System.Drawing.Size(59, 20)
        Me.lblVacYearStateDesc.TabIndex = 22
        Me.lblVacYearStateDesc.Text = "Status:"
        '
        'lblVacYearState
        '
        Me.lblVacYearState.AutoSize = True
        Me.lblVacYearState.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVacYearState.Location = New System.Drawing.Point(452, 96)
        Me.lblVacYearState.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblVacYearState.Name = "lblVacYearState"
        Me.lblVacYearState.Padding = New System.Windows.Forms.Padding(3)
        Me.lblVacYearState.Size = New System.Drawing.Size(41, 20)
        Me.lblVacYearState.TabIndex = 23
        Me.lblVacYearState.Text = "-"
        '
        'lblVacYearVacWeeks
        '
        Me.lblVacYearVacWeeks.AutoSize = True
        Me.lblVacYearVacWeeks.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVacYearVacWeeks.Location = New System.Drawing.Point(452, 72)
        Me.lblVacYearVacWeeks.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblVacYearVacWeeks.Name = "lblVacYearVacWeeks"
        Me.lblVacYearVacWeeks.Padding = New System.Windows.Forms.Padding(3)
        Me.lblVacYearVacWeeks.Size = New System.Drawing.Size(41, 20)
        Me.lblVacYearVacWeeks.TabIndex = 91
        Me.lblVacYearVacWeeks.Text = "5"
        Me.lblVacYearVacWeeks.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblInfoUnknownStart
        '
        Me.lblInfoUnknownStart.AutoSize = True
        Me.lblInfoUnknownStart.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblInfoUnknownStart.Location = New System.Drawing.Point(3, 410)
        Me.lblInfoUnknownStart.Margin = New System.Windows.Forms.Padding(3)
        Me.lblInfoUnknownStart.MaximumSize = New System.Drawing.Size(772, 0)
        Me.lblInfoUnknownStart.Name = "lblInfoUnknownStart"
        Me.lblInfoUnknownStart.Size = New System.Drawing.Size(760, 28)
        Me.lblInfoUnknownStart.TabIndex = 14
        Me.lblInfoUnknownStart.Text = resources.GetString("lblInfoUnknownStart.Text")
        '
        'ssFooter
        '
        Me.ssFooter.BackColor = System.Drawing.Color.White
        Me.ssFooter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblWarnings, Me.sslblInfoFirst, Me.sslblInfoBack, Me.sslblInfoForward, Me.sslblInfoLast})
        Me.ssFooter.Location = New System.Drawing.Point(3, 438)
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.Size = New System.Drawing.Size(923, 23)
        Me.ssFooter.TabIndex = 89
        Me.ssFooter.Text = "StatusStrip1"
        '
        'tslblWarnings
        '
        Me.tslblWarnings.IsLink = True
        Me.tslblWarnings.Name = "tslblWarnings"
        Me.tslblWarnings.Size = New System.Drawing.Size(102, 18)
        Me.tslblWarnings.Text = "0 Warnung(en)"
        '
        'sslblInfoFirst
        '
        Me.sslblInfoFirst.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.sslblInfoFirst.Name = "sslblInfoFirst"
        Me.sslblInfoFirst.Size = New System.Drawing.Size(201, 18)
        Me.sslblInfoFirst.Spring = True
        Me.sslblInfoFirst.Text = "[Pos1] Erstes UJ"
        '
        'sslblInfoBack
        '
        Me.sslblInfoBack.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.sslblInfoBack.Name = "sslblInfoBack"
        Me.sslblInfoBack.Size = New System.Drawing.Size(201, 18)
        Me.sslblInfoBack.Spring = True
        Me.sslblInfoBack.Text = "[Links] Vorjahr"
        '
        'sslblInfoForward
        '
        Me.sslblInfoForward.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.sslblInfoForward.Name = "sslblInfoForward"
        Me.sslblInfoForward.Size = New System.Drawing.Size(201, 18)
        Me.sslblInfoForward.Spring = True
        Me.sslblInfoForward.Text = "[Rechts] Folgejahr"
        '
        'sslblInfoLast
        '
        Me.sslblInfoLast.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.sslblInfoLast.Name = "sslblInfoLast"
        Me.sslblInfoLast.Size = New System.Drawing.Size(201, 18)
        Me.sslblInfoLast.Spring = True
        Me.sslblInfoLast.Text = "[Ende] Letztes UJ"
        '
        'tsActions
        '
        Me.tsActions.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsActions.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsdtpStartDesc, Me.tsdtpStart, Me.tsdtpEndDesc, Me.tsdtpEnd, Me.ToolStripSeparator3, Me.ToolStripLabel1, Me.tscbTrunkYear, Me.tscmdShowConsumtionAfterStichtag, Me.tscmdInfo})
        Me.tsActions.Location = New System.Drawing.Point(3, 69)
        Me.tsActions.Name = "tsActions"
        Me.tsActions.Size = New System.Drawing.Size(923, 25)
        Me.tsActions.TabIndex = 90
        Me.tsActions.Text = "ToolStrip1"
        '
        'tsdtpStartDesc
        '
        Me.tsdtpStartDesc.Image = CType(resources.GetObject("tsdtpStartDesc.Image"), System.Drawing.Image)
        Me.tsdtpStartDesc.Name = "tsdtpStartDesc"
        Me.tsdtpStartDesc.Size = New System.Drawing.Size(59, 22)
        Me.tsdtpStartDesc.Text = "Start:"
        Me.tsdtpStartDesc.Visible = False
        '
        'tsdtpStart
        '
        Me.tsdtpStart.DateFormat = "dd.MM.yyyy"
        Me.tsdtpStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdtpStart.Name = "tsdtpStart"
        Me.tsdtpStart.Size = New System.Drawing.Size(92, 22)
        Me.tsdtpStart.Text = "11.10.2016"
        Me.tsdtpStart.Visible = False
        '
        'tsdtpEndDesc
        '
        Me.tsdtpEndDesc.Image = CType(resources.GetObject("tsdtpEndDesc.Image"), System.Drawing.Image)
        Me.tsdtpEndDesc.Name = "tsdtpEndDesc"
        Me.tsdtpEndDesc.Size = New System.Drawing.Size(60, 22)
        Me.tsdtpEndDesc.Text = "Ende:"
        '
        'tsdtpEnd
        '
        Me.tsdtpEnd.DateFormat = "dd.MM.yyyy"
        Me.tsdtpEnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdtpEnd.Name = "tsdtpEnd"
        Me.tsdtpEnd.Size = New System.Drawing.Size(92, 22)
        Me.tsdtpEnd.Text = "11.10.2016"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(123, 22)
        Me.ToolStripLabel1.Text = "Ende aliquotieren:"
        '
        'tscbTrunkYear
        '
        Me.tscbTrunkYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbTrunkYear.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tscbTrunkYear.Name = "tscbTrunkYear"
        Me.tscbTrunkYear.Size = New System.Drawing.Size(130, 25)
        '
        'tscmdShowConsumtionAfterStichtag
        '
        Me.tscmdShowConsumtionAfterStichtag.Checked = True
        Me.tscmdShowConsumtionAfterStichtag.CheckOnClick = True
        Me.tscmdShowConsumtionAfterStichtag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tscmdShowConsumtionAfterStichtag.Image = CType(resources.GetObject("tscmdShowConsumtionAfterStichtag.Image"), System.Drawing.Image)
        Me.tscmdShowConsumtionAfterStichtag.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdShowConsumtionAfterStichtag.Name = "tscmdShowConsumtionAfterStichtag"
        Me.tscmdShowConsumtionAfterStichtag.Size = New System.Drawing.Size(326, 22)
        Me.tscmdShowConsumtionAfterStichtag.Text = "Verbrauch/Turnus nach Stichtag miteinbeziehen"
        '
        'tscmdInfo
        '
        Me.tscmdInfo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdInfo.Image = CType(resources.GetObject("tscmdInfo.Image"), System.Drawing.Image)
        Me.tscmdInfo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdInfo.Name = "tscmdInfo"
        Me.tscmdInfo.Size = New System.Drawing.Size(23, 22)
        Me.tscmdInfo.Text = "ab 1.1.1900"
        '
        'frmVacationDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(929, 464)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.lblInfoUnknownStart)
        Me.Controls.Add(Me.tsActions)
        Me.Controls.Add(Me.tsHeader)
        Me.Controls.Add(Me.ssFooter)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.StandardSizeable
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = CType(resources.GetObject("$this.Image"), System.Drawing.Image)
        Me.KeyPreview = True
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(630, 300)
        Me.Name = "frmVacationDetails"
        Me.Text = "Urlaubsanspruch - Detailansicht"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.ssFooter, 0)
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.tsActions, 0)
        Me.Controls.SetChildIndex(Me.lblInfoUnknownStart, 0)
        Me.Controls.SetChildIndex(Me.tlpMain, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        CType(Me.dgDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgHeaders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        Me.tsActions.ResumeLayout(False)
        Me.tsActions.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsHeader As ToolStrip
    Friend WithEvents tscmdRefresh As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tscmdSave As ToolStripButton
    Friend WithEvents tslblUsername As ToolStripLabel
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents lblUserVacInfo As Label
    Friend WithEvents lblAustrittDesc As Label
    Friend WithEvents lblEintrittDesc As Label
    Friend WithEvents lblATStartDesc As Label
    Friend WithEvents lblATStart As Label
    Friend WithEvents lblEintritt As Label
    Friend WithEvents lblAustritt As Label
    Friend WithEvents lblMonthAliqDesc As Label
    Friend WithEvents lblMonthAliq As Label
    Friend WithEvents lblUebertragDesc As Label
    Friend WithEvents lblUebertrag As Label
    Friend WithEvents lblNeuerAnspDesc As Label
    Friend WithEvents lblNeuerAnsp As Label
    Friend WithEvents dgDetails As DataGridView
    Friend WithEvents tscmdBack As ToolStripButton
    Friend WithEvents tslblCurrentYear As ToolStripLabel
    Friend WithEvents tscmdForward As ToolStripButton
    Friend WithEvents lblInfoUnknownStart As Label
    Friend WithEvents lblAnspStartDesc As Label
    Friend WithEvents lblAnspStart As Label
    Friend WithEvents lblAnspEndeDesc As Label
    Friend WithEvents lblAnspEnde As Label
    Friend WithEvents lblYearVacInfo As Label
    Friend WithEvents lblDurchDADesc As Label
    Friend WithEvents lblDurchDA As Label
    Friend WithEvents lblVacYearStateDesc As Label
    Friend WithEvents lblVacYearState As Label
    Friend WithEvents tscmdFirst As ToolStripButton
    Friend WithEvents tscmdLast As ToolStripButton
    Friend WithEvents lblRestDesc As Label
    Friend WithEvents lblRest As Label
    Friend WithEvents lblGesamt As Label
    Friend WithEvents lblGesamtDesc As Label
    Friend WithEvents dgHeaders As DataGridView
    Friend WithEvents ssFooter As StatusStrip
    Friend WithEvents tslblWarnings As ToolStripStatusLabel
    Friend WithEvents cHeader1 As DataGridViewTextBoxColumn
    Friend WithEvents cHeader2 As DataGridViewTextBoxColumn
    Friend WithEvents cHeader3 As DataGridViewTextBoxColumn
    Friend WithEvents cTyp As DataGridViewTextBoxColumn
    Friend WithEvents cBeginn As DataGridViewTextBoxColumn
    Friend WithEvents cEnde As DataGridViewTextBoxColumn
    Friend WithEvents cDays As DataGridViewTextBoxColumn
    Friend WithEvents cDA As DataGridViewTextBoxColumn
    Friend WithEvents cAenderung As DataGridViewTextBoxColumn
    Friend WithEvents cNeuerURL As DataGridViewTextBoxColumn
    Friend WithEvents cVerbrauch As DataGridViewTextBoxColumn
    Friend WithEvents cRest As DataGridViewTextBoxColumn
    Friend WithEvents cHeuer As DataGridViewTextBoxColumn
    Friend WithEvents cSaldo As DataGridViewTextBoxColumn
    Friend WithEvents sslblInfoFirst As ToolStripStatusLabel
    Friend WithEvents sslblInfoBack As ToolStripStatusLabel
    Friend WithEvents sslblInfoForward As ToolStripStatusLabel
    Friend WithEvents sslblInfoLast As ToolStripStatusLabel
    Friend WithEvents tsActions As ToolStrip
    Friend WithEvents tsdtpStart As DRATEREX.DateSelectorItem
    Friend WithEvents tsdtpStartDesc As ToolStripLabel
    Friend WithEvents tsdtpEndDesc As ToolStripLabel
    Friend WithEvents tsdtpEnd As DRATEREX.DateSelectorItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents tscbTrunkYear As ToolStripComboBox
    Friend WithEvents tscmdInfo As ToolStripButton
    Friend WithEvents tscmdAddYear As ToolStripButton
    Friend WithEvents lblVacYearVacWeeksDesc As Label
    Friend WithEvents lblVacYearVacWeeks As Label
    Friend WithEvents lblTrunkEndValue As Label
    Friend WithEvents lblTrunkEndValueDesc As Label
    Friend WithEvents tscmdPrint As ToolStripButton
    Friend WithEvents tscmdShowConsumtionAfterStichtag As ToolStripButton
End Class
