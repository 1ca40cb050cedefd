<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFunctions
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFunctions))
        Me.cdColor = New System.Windows.Forms.ColorDialog()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdAdd = New System.Windows.Forms.ToolStripButton()
        Me.ssFooter = New System.Windows.Forms.StatusStrip()
        Me.tslblInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.scMain = New System.Windows.Forms.SplitContainer()
        Me.dgFunctions = New DataGridViewX()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cintColor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cColor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CollapseGroupBox1 = New Base.CollapseGroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblMinAnzAdvDesc2 = New System.Windows.Forms.Label()
        Me.cbMinAnzMode = New System.Windows.Forms.ComboBox()
        Me.txtMinAnzAdvancedTo = New System.Windows.Forms.TextBox()
        Me.lblMinAnzAdvDesc = New System.Windows.Forms.Label()
        Me.lblMinAnzDesc = New System.Windows.Forms.Label()
        Me.dgMinAnzAdvanced = New DataGridViewX()
        Me.cTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtMinAnzAdvancedFrom = New System.Windows.Forms.TextBox()
        Me.lblMinAnzModeDesc = New System.Windows.Forms.Label()
        Me.nudMinAnz = New NumericUpDownX()
        Me.cgbMonatszettel = New Base.CollapseGroupBox()
        Me.ckKurzPrint = New System.Windows.Forms.CheckBox()
        Me.cgbAllgemein = New Base.CollapseGroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblNameDesc = New System.Windows.Forms.Label()
        Me.lblFarbeDesc = New System.Windows.Forms.Label()
        Me.cmdColor = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblKurzDesc = New System.Windows.Forms.Label()
        Me.txtKurz = New System.Windows.Forms.TextBox()
        Me.ckAllowFeeEdit = New System.Windows.Forms.CheckBox()
        Me.tsHeader.SuspendLayout()
        Me.ssFooter.SuspendLayout()
        Me.scMain.Panel1.SuspendLayout()
        Me.scMain.Panel2.SuspendLayout()
        Me.scMain.SuspendLayout()
        CType(Me.dgFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CollapseGroupBox1.ClientArea.SuspendLayout()
        Me.CollapseGroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgMinAnzAdvanced, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMinAnz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cgbMonatszettel.ClientArea.SuspendLayout()
        Me.cgbMonatszettel.SuspendLayout()
        Me.cgbAllgemein.ClientArea.SuspendLayout()
        Me.cgbAllgemein.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.tscmdSave, Me.ToolStripSeparator1, Me.tscmdLoeschen, Me.tslblFirmaID, Me.tscmdAdd})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(698, 39)
        Me.tsHeader.TabIndex = 86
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
        'tscmdSave
        '
        Me.tscmdSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdSave.Image = My.Resources.ApoM_Icons.document_save
        Me.tscmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdSave.Name = "tscmdSave"
        Me.tscmdSave.Size = New System.Drawing.Size(105, 36)
        Me.tscmdSave.Text = "&Speichern"
        Me.tscmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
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
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        Me.tslblFirmaID.Size = New System.Drawing.Size(65, 36)
        Me.tslblFirmaID.Text = "Beispiel GmbH"
        '
        'tscmdAdd
        '
        Me.tscmdAdd.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdAdd.Image = My.Resources.ApoM_Icons.list_add
        Me.tscmdAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdAdd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdAdd.Name = "tscmdAdd"
        Me.tscmdAdd.Size = New System.Drawing.Size(68, 36)
        Me.tscmdAdd.Text = "&Neu"
        Me.tscmdAdd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ssFooter
        '
        Me.ssFooter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblInfo})
        Me.ssFooter.Location = New System.Drawing.Point(3, 575)
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.Size = New System.Drawing.Size(698, 22)
        Me.ssFooter.TabIndex = 87
        Me.ssFooter.Text = "StatusStrip1"
        '
        'tslblInfo
        '
        Me.tslblInfo.Name = "tslblInfo"
        Me.tslblInfo.Size = New System.Drawing.Size(0, 17)
        '
        'scMain
        '
        Me.scMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.scMain.Location = New System.Drawing.Point(3, 69)
        Me.scMain.Name = "scMain"
        '
        'scMain.Panel1
        '
        Me.scMain.Panel1.Controls.Add(Me.dgFunctions)
        '
        'scMain.Panel2
        '
        Me.scMain.Panel2.AutoScroll = True
        Me.scMain.Panel2.Controls.Add(Me.CollapseGroupBox1)
        Me.scMain.Panel2.Controls.Add(Me.cgbMonatszettel)
        Me.scMain.Panel2.Controls.Add(Me.cgbAllgemein)
        Me.scMain.Size = New System.Drawing.Size(698, 506)
        Me.scMain.SplitterDistance = 250
        Me.scMain.TabIndex = 88
        '
        'dgFunctions
        '
        Me.dgFunctions.AllowUserToAddRows = False
        Me.dgFunctions.AllowUserToDeleteRows = False
        Me.dgFunctions.AllowUserToResizeRows = False
        Me.dgFunctions.BackgroundColor = System.Drawing.Color.White
        Me.dgFunctions.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgFunctions.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFunctions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cintColor, Me.cColor, Me.cName})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgFunctions.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgFunctions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgFunctions.HighlightColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgFunctions.HighlightIgnoreCols = Nothing
        Me.dgFunctions.HighlightMode = DataGridViewX.HighlightModes.FullRow
        Me.dgFunctions.HighlightOnMouseOver = True
        Me.dgFunctions.Location = New System.Drawing.Point(0, 0)
        Me.dgFunctions.MultiSelect = False
        Me.dgFunctions.Name = "dgFunctions"
        Me.dgFunctions.ReadOnly = True
        Me.dgFunctions.RowHeadersVisible = False
        Me.dgFunctions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgFunctions.Size = New System.Drawing.Size(250, 506)
        Me.dgFunctions.TabIndex = 89
        '
        'cID
        '
        Me.cID.DataPropertyName = "ID"
        Me.cID.HeaderText = "ID"
        Me.cID.Name = "cID"
        Me.cID.ReadOnly = True
        Me.cID.Visible = False
        '
        'cintColor
        '
        Me.cintColor.DataPropertyName = "Farbe"
        Me.cintColor.HeaderText = "intColor"
        Me.cintColor.Name = "cintColor"
        Me.cintColor.ReadOnly = True
        Me.cintColor.Visible = False
        '
        'cColor
        '
        Me.cColor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cColor.HeaderText = ""
        Me.cColor.Name = "cColor"
        Me.cColor.ReadOnly = True
        Me.cColor.Width = 19
        '
        'cName
        '
        Me.cName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cName.DataPropertyName = "Name"
        Me.cName.HeaderText = "Name"
        Me.cName.Name = "cName"
        Me.cName.ReadOnly = True
        '
        'CollapseGroupBox1
        '
        Me.CollapseGroupBox1.BackColor = System.Drawing.Color.White
        Me.CollapseGroupBox1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CollapseGroupBox1.BorderSize = New System.Windows.Forms.Padding(2)
        '
        'CollapseGroupBox1.ClientArea
        '
        Me.CollapseGroupBox1.ClientArea.AutoScroll = True
        Me.CollapseGroupBox1.ClientArea.Controls.Add(Me.TableLayoutPanel1)
        Me.CollapseGroupBox1.ClientArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CollapseGroupBox1.ClientArea.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.CollapseGroupBox1.ClientArea.Location = New System.Drawing.Point(2, 22)
        Me.CollapseGroupBox1.ClientArea.Margin = New System.Windows.Forms.Padding(0)
        Me.CollapseGroupBox1.ClientArea.Name = "ClientArea"
        Me.CollapseGroupBox1.ClientArea.Size = New System.Drawing.Size(440, 302)
        Me.CollapseGroupBox1.ClientArea.TabIndex = 1
        Me.CollapseGroupBox1.Collapsed = False
        Me.CollapseGroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CollapseGroupBox1.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.CollapseGroupBox1.Location = New System.Drawing.Point(0, 167)
        Me.CollapseGroupBox1.Name = "CollapseGroupBox1"
        Me.CollapseGroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.CollapseGroupBox1.Size = New System.Drawing.Size(444, 326)
        Me.CollapseGroupBox1.TabIndex = 5
        Me.CollapseGroupBox1.Title = "Dienstplan - Funktionssummen"
        Me.CollapseGroupBox1.TitleFont = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblMinAnzAdvDesc2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.cbMinAnzMode, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMinAnzAdvancedTo, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMinAnzAdvDesc, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMinAnzDesc, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.dgMinAnzAdvanced, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtMinAnzAdvancedFrom, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblMinAnzModeDesc, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.nudMinAnz, 2, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(359, 302)
        Me.TableLayoutPanel1.TabIndex = 97
        '
        'lblMinAnzAdvDesc2
        '
        Me.lblMinAnzAdvDesc2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMinAnzAdvDesc2.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblMinAnzAdvDesc2, 4)
        Me.lblMinAnzAdvDesc2.Location = New System.Drawing.Point(3, 87)
        Me.lblMinAnzAdvDesc2.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMinAnzAdvDesc2.MaximumSize = New System.Drawing.Size(0, 22)
        Me.lblMinAnzAdvDesc2.Name = "lblMinAnzAdvDesc2"
        Me.lblMinAnzAdvDesc2.Size = New System.Drawing.Size(339, 14)
        Me.lblMinAnzAdvDesc2.TabIndex = 89
        Me.lblMinAnzAdvDesc2.Text = "Mindestanzahl der Mitarbeiter pro Stunde eintragen:"
        '
        'cbMinAnzMode
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbMinAnzMode, 2)
        Me.cbMinAnzMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMinAnzMode.FormattingEnabled = True
        Me.cbMinAnzMode.Location = New System.Drawing.Point(138, 3)
        Me.cbMinAnzMode.Name = "cbMinAnzMode"
        Me.cbMinAnzMode.Size = New System.Drawing.Size(128, 22)
        Me.cbMinAnzMode.TabIndex = 98
        '
        'txtMinAnzAdvancedTo
        '
        Me.txtMinAnzAdvancedTo.Location = New System.Drawing.Point(205, 59)
        Me.txtMinAnzAdvancedTo.Name = "txtMinAnzAdvancedTo"
        Me.txtMinAnzAdvancedTo.Size = New System.Drawing.Size(61, 22)
        Me.txtMinAnzAdvancedTo.TabIndex = 101
        '
        'lblMinAnzAdvDesc
        '
        Me.lblMinAnzAdvDesc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMinAnzAdvDesc.AutoSize = True
        Me.lblMinAnzAdvDesc.Location = New System.Drawing.Point(3, 63)
        Me.lblMinAnzAdvDesc.Name = "lblMinAnzAdvDesc"
        Me.lblMinAnzAdvDesc.Size = New System.Drawing.Size(129, 14)
        Me.lblMinAnzAdvDesc.TabIndex = 99
        Me.lblMinAnzAdvDesc.Text = "Summen (von / bis)"
        '
        'lblMinAnzDesc
        '
        Me.lblMinAnzDesc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMinAnzDesc.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblMinAnzDesc, 2)
        Me.lblMinAnzDesc.Location = New System.Drawing.Point(3, 35)
        Me.lblMinAnzDesc.Name = "lblMinAnzDesc"
        Me.lblMinAnzDesc.Size = New System.Drawing.Size(98, 14)
        Me.lblMinAnzDesc.TabIndex = 98
        Me.lblMinAnzDesc.Text = "Mindestanzahl"
        '
        'dgMinAnzAdvanced
        '
        Me.dgMinAnzAdvanced.AllowUserToAddRows = False
        Me.dgMinAnzAdvanced.AllowUserToDeleteRows = False
        Me.dgMinAnzAdvanced.AllowUserToResizeColumns = False
        Me.dgMinAnzAdvanced.AllowUserToResizeRows = False
        Me.dgMinAnzAdvanced.BackgroundColor = System.Drawing.Color.White
        Me.dgMinAnzAdvanced.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMinAnzAdvanced.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cTime, Me.cMo, Me.cDi, Me.cMi, Me.cDo, Me.cFr, Me.cSa, Me.cSo})
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgMinAnzAdvanced, 4)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 9.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMinAnzAdvanced.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgMinAnzAdvanced.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMinAnzAdvanced.HighlightColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgMinAnzAdvanced.HighlightIgnoreCols = Nothing
        Me.dgMinAnzAdvanced.HighlightMode = DataGridViewX.HighlightModes.FullRow
        Me.dgMinAnzAdvanced.HighlightOnMouseOver = True
        Me.dgMinAnzAdvanced.Location = New System.Drawing.Point(3, 107)
        Me.dgMinAnzAdvanced.Name = "dgMinAnzAdvanced"
        Me.dgMinAnzAdvanced.RowHeadersVisible = False
        Me.dgMinAnzAdvanced.Size = New System.Drawing.Size(353, 192)
        Me.dgMinAnzAdvanced.TabIndex = 95
        '
        'cTime
        '
        Me.cTime.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cTime.DataPropertyName = "Zeit"
        DataGridViewCellStyle8.Format = "t"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.cTime.DefaultCellStyle = DataGridViewCellStyle8
        Me.cTime.HeaderText = "Zeit"
        Me.cTime.Name = "cTime"
        Me.cTime.ReadOnly = True
        Me.cTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cTime.Width = 37
        '
        'cMo
        '
        Me.cMo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cMo.DataPropertyName = "Mo"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cMo.DefaultCellStyle = DataGridViewCellStyle3
        Me.cMo.HeaderText = "Mo"
        Me.cMo.MaxInputLength = 2
        Me.cMo.MinimumWidth = 35
        Me.cMo.Name = "cMo"
        Me.cMo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cMo.Width = 35
        '
        'cDi
        '
        Me.cDi.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cDi.DataPropertyName = "Di"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cDi.DefaultCellStyle = DataGridViewCellStyle4
        Me.cDi.HeaderText = "Di"
        Me.cDi.MaxInputLength = 2
        Me.cDi.MinimumWidth = 35
        Me.cDi.Name = "cDi"
        Me.cDi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDi.Width = 35
        '
        'cMi
        '
        Me.cMi.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cMi.DataPropertyName = "Mi"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cMi.DefaultCellStyle = DataGridViewCellStyle5
        Me.cMi.HeaderText = "Mi"
        Me.cMi.MaxInputLength = 2
        Me.cMi.MinimumWidth = 35
        Me.cMi.Name = "cMi"
        Me.cMi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cMi.Width = 35
        '
        'cDo
        '
        Me.cDo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cDo.DataPropertyName = "Do"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cDo.DefaultCellStyle = DataGridViewCellStyle6
        Me.cDo.HeaderText = "Do"
        Me.cDo.MaxInputLength = 2
        Me.cDo.MinimumWidth = 35
        Me.cDo.Name = "cDo"
        Me.cDo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDo.Width = 35
        '
        'cFr
        '
        Me.cFr.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cFr.DataPropertyName = "Fr"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cFr.DefaultCellStyle = DataGridViewCellStyle7
        Me.cFr.HeaderText = "Fr"
        Me.cFr.MaxInputLength = 2
        Me.cFr.MinimumWidth = 35
        Me.cFr.Name = "cFr"
        Me.cFr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cFr.Width = 35
        '
        'cSa
        '
        Me.cSa.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cSa.DataPropertyName = "Sa"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cSa.DefaultCellStyle = DataGridViewCellStyle9
        Me.cSa.HeaderText = "Sa"
        Me.cSa.MaxInputLength = 2
        Me.cSa.MinimumWidth = 35
        Me.cSa.Name = "cSa"
        Me.cSa.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cSa.Width = 35
        '
        'cSo
        '
        Me.cSo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cSo.DataPropertyName = "So"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cSo.DefaultCellStyle = DataGridViewCellStyle10
        Me.cSo.HeaderText = "So"
        Me.cSo.MaxInputLength = 2
        Me.cSo.MinimumWidth = 35
        Me.cSo.Name = "cSo"
        Me.cSo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cSo.Width = 35
        '
        'txtMinAnzAdvancedFrom
        '
        Me.txtMinAnzAdvancedFrom.Location = New System.Drawing.Point(138, 59)
        Me.txtMinAnzAdvancedFrom.Name = "txtMinAnzAdvancedFrom"
        Me.txtMinAnzAdvancedFrom.Size = New System.Drawing.Size(61, 22)
        Me.txtMinAnzAdvancedFrom.TabIndex = 100
        '
        'lblMinAnzModeDesc
        '
        Me.lblMinAnzModeDesc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMinAnzModeDesc.AutoSize = True
        Me.lblMinAnzModeDesc.Location = New System.Drawing.Point(3, 7)
        Me.lblMinAnzModeDesc.Name = "lblMinAnzModeDesc"
        Me.lblMinAnzModeDesc.Size = New System.Drawing.Size(48, 14)
        Me.lblMinAnzModeDesc.TabIndex = 99
        Me.lblMinAnzModeDesc.Text = "Modus"
        '
        'nudMinAnz
        '
        Me.nudMinAnz.HideButtons = False
        Me.nudMinAnz.Location = New System.Drawing.Point(205, 31)
        Me.nudMinAnz.Name = "nudMinAnz"
        Me.nudMinAnz.Size = New System.Drawing.Size(61, 22)
        Me.nudMinAnz.TabIndex = 5
        Me.nudMinAnz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudMinAnz.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cgbMonatszettel
        '
        Me.cgbMonatszettel.BackColor = System.Drawing.Color.White
        Me.cgbMonatszettel.BorderColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cgbMonatszettel.BorderSize = New System.Windows.Forms.Padding(2)
        '
        'cgbMonatszettel.ClientArea
        '
        Me.cgbMonatszettel.ClientArea.AutoScroll = True
        Me.cgbMonatszettel.ClientArea.Controls.Add(Me.ckKurzPrint)
        Me.cgbMonatszettel.ClientArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cgbMonatszettel.ClientArea.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cgbMonatszettel.ClientArea.Location = New System.Drawing.Point(2, 22)
        Me.cgbMonatszettel.ClientArea.Margin = New System.Windows.Forms.Padding(0)
        Me.cgbMonatszettel.ClientArea.Name = "ClientArea"
        Me.cgbMonatszettel.ClientArea.Size = New System.Drawing.Size(440, 34)
        Me.cgbMonatszettel.ClientArea.TabIndex = 1
        Me.cgbMonatszettel.Collapsed = False
        Me.cgbMonatszettel.Dock = System.Windows.Forms.DockStyle.Top
        Me.cgbMonatszettel.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cgbMonatszettel.Location = New System.Drawing.Point(0, 109)
        Me.cgbMonatszettel.Name = "cgbMonatszettel"
        Me.cgbMonatszettel.Padding = New System.Windows.Forms.Padding(2)
        Me.cgbMonatszettel.Size = New System.Drawing.Size(444, 58)
        Me.cgbMonatszettel.TabIndex = 3
        Me.cgbMonatszettel.Title = "Anzeige [VISIBLE = FALSE]"
        Me.cgbMonatszettel.TitleFont = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cgbMonatszettel.Visible = False
        '
        'ckKurzPrint
        '
        Me.ckKurzPrint.AutoSize = True
        Me.ckKurzPrint.Location = New System.Drawing.Point(6, 3)
        Me.ckKurzPrint.MinimumSize = New System.Drawing.Size(0, 22)
        Me.ckKurzPrint.Name = "ckKurzPrint"
        Me.ckKurzPrint.Size = New System.Drawing.Size(271, 22)
        Me.ckKurzPrint.TabIndex = 89
        Me.ckKurzPrint.Text = "'Kurz' statt Langbezeichnung anzeigen"
        Me.ckKurzPrint.UseVisualStyleBackColor = True
        '
        'cgbAllgemein
        '
        Me.cgbAllgemein.BackColor = System.Drawing.Color.White
        Me.cgbAllgemein.BorderColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cgbAllgemein.BorderSize = New System.Windows.Forms.Padding(2)
        '
        'cgbAllgemein.ClientArea
        '
        Me.cgbAllgemein.ClientArea.AutoScroll = True
        Me.cgbAllgemein.ClientArea.Controls.Add(Me.TableLayoutPanel2)
        Me.cgbAllgemein.ClientArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cgbAllgemein.ClientArea.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cgbAllgemein.ClientArea.Location = New System.Drawing.Point(2, 22)
        Me.cgbAllgemein.ClientArea.Margin = New System.Windows.Forms.Padding(0)
        Me.cgbAllgemein.ClientArea.Name = "ClientArea"
        Me.cgbAllgemein.ClientArea.Size = New System.Drawing.Size(440, 85)
        Me.cgbAllgemein.ClientArea.TabIndex = 1
        Me.cgbAllgemein.Collapsed = False
        Me.cgbAllgemein.Dock = System.Windows.Forms.DockStyle.Top
        Me.cgbAllgemein.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cgbAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.cgbAllgemein.Name = "cgbAllgemein"
        Me.cgbAllgemein.Padding = New System.Windows.Forms.Padding(2)
        Me.cgbAllgemein.Size = New System.Drawing.Size(444, 109)
        Me.cgbAllgemein.TabIndex = 1
        Me.cgbAllgemein.Title = "Allgemein"
        Me.cgbAllgemein.TitleFont = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.lblNameDesc, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblFarbeDesc, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdColor, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtName, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblKurzDesc, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtKurz, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ckAllowFeeEdit, 0, 2)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(345, 81)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'lblNameDesc
        '
        Me.lblNameDesc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNameDesc.AutoSize = True
        Me.lblNameDesc.Location = New System.Drawing.Point(3, 7)
        Me.lblNameDesc.Name = "lblNameDesc"
        Me.lblNameDesc.Size = New System.Drawing.Size(43, 14)
        Me.lblNameDesc.TabIndex = 0
        Me.lblNameDesc.Text = "Name"
        '
        'lblFarbeDesc
        '
        Me.lblFarbeDesc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFarbeDesc.AutoSize = True
        Me.lblFarbeDesc.Location = New System.Drawing.Point(3, 35)
        Me.lblFarbeDesc.Name = "lblFarbeDesc"
        Me.lblFarbeDesc.Size = New System.Drawing.Size(42, 14)
        Me.lblFarbeDesc.TabIndex = 89
        Me.lblFarbeDesc.Text = "Farbe"
        '
        'cmdColor
        '
        Me.cmdColor.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdColor.Location = New System.Drawing.Point(52, 31)
        Me.cmdColor.Name = "cmdColor"
        Me.cmdColor.Size = New System.Drawing.Size(130, 23)
        Me.cmdColor.TabIndex = 96
        Me.cmdColor.UseVisualStyleBackColor = True
        '
        'txtName
        '
        Me.txtName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtName.Location = New System.Drawing.Point(52, 3)
        Me.txtName.MaxLength = 255
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(130, 22)
        Me.txtName.TabIndex = 90
        '
        'lblKurzDesc
        '
        Me.lblKurzDesc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblKurzDesc.AutoSize = True
        Me.lblKurzDesc.Location = New System.Drawing.Point(208, 7)
        Me.lblKurzDesc.Name = "lblKurzDesc"
        Me.lblKurzDesc.Size = New System.Drawing.Size(35, 14)
        Me.lblKurzDesc.TabIndex = 89
        Me.lblKurzDesc.Text = "Kurz"
        '
        'txtKurz
        '
        Me.txtKurz.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtKurz.Location = New System.Drawing.Point(283, 3)
        Me.txtKurz.MaxLength = 3
        Me.txtKurz.Name = "txtKurz"
        Me.txtKurz.Size = New System.Drawing.Size(59, 22)
        Me.txtKurz.TabIndex = 91
        '
        'ckAllowFeeEdit
        '
        Me.ckAllowFeeEdit.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.ckAllowFeeEdit, 4)
        Me.ckAllowFeeEdit.Location = New System.Drawing.Point(3, 60)
        Me.ckAllowFeeEdit.Name = "ckAllowFeeEdit"
        Me.ckAllowFeeEdit.Size = New System.Drawing.Size(274, 18)
        Me.ckAllowFeeEdit.TabIndex = 97
        Me.ckAllowFeeEdit.Text = "Inanspruchnahmegebühren bearbeiten"
        Me.ckAllowFeeEdit.UseVisualStyleBackColor = True
        '
        'frmFunctions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(704, 600)
        Me.Controls.Add(Me.scMain)
        Me.Controls.Add(Me.tsHeader)
        Me.Controls.Add(Me.ssFooter)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Normal
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.preferences_system_windows
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(404, 311)
        Me.Name = "frmFunctions"
        Me.Text = "Funktionen verwalten"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.ssFooter, 0)
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.scMain, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        Me.scMain.Panel1.ResumeLayout(False)
        Me.scMain.Panel2.ResumeLayout(False)
        Me.scMain.ResumeLayout(False)
        CType(Me.dgFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CollapseGroupBox1.ClientArea.ResumeLayout(False)
        Me.CollapseGroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.dgMinAnzAdvanced, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMinAnz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cgbMonatszettel.ClientArea.ResumeLayout(False)
        Me.cgbMonatszettel.ClientArea.PerformLayout()
        Me.cgbMonatszettel.ResumeLayout(False)
        Me.cgbAllgemein.ClientArea.ResumeLayout(False)
        Me.cgbAllgemein.ClientArea.PerformLayout()
        Me.cgbAllgemein.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cdColor As ColorDialog
    Friend WithEvents tsHeader As ToolStrip
    Friend WithEvents tscmdRefresh As ToolStripButton
    Friend WithEvents tscmdLoeschen As ToolStripButton
    Friend WithEvents tscmdSave As ToolStripButton
    Friend WithEvents ssFooter As StatusStrip
    Friend WithEvents tslblInfo As ToolStripStatusLabel
    Friend WithEvents tslblFirmaID As ToolStripLabel
    Friend WithEvents scMain As SplitContainer
    Friend WithEvents dgFunctions As DataGridViewX
    Friend WithEvents cID As DataGridViewTextBoxColumn
    Friend WithEvents cintColor As DataGridViewTextBoxColumn
    Friend WithEvents cColor As DataGridViewTextBoxColumn
    Friend WithEvents cName As DataGridViewTextBoxColumn
    Friend WithEvents lblFarbeDesc As Label
    Friend WithEvents lblNameDesc As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents txtKurz As TextBox
    Friend WithEvents lblKurzDesc As Label
    Friend WithEvents ckKurzPrint As CheckBox
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tscmdAdd As ToolStripButton
    Friend WithEvents cmdColor As Button
    Friend WithEvents cgbAllgemein As Base.CollapseGroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents cgbMonatszettel As Base.CollapseGroupBox
    Friend WithEvents nudMinAnz As NumericUpDownX
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents txtMinAnzAdvancedTo As TextBox
    Friend WithEvents lblMinAnzAdvDesc As Label
    Friend WithEvents lblMinAnzDesc As Label
    Friend WithEvents dgMinAnzAdvanced As DataGridViewX
    Friend WithEvents txtMinAnzAdvancedFrom As TextBox
    Friend WithEvents CollapseGroupBox1 As Base.CollapseGroupBox
    Friend WithEvents cbMinAnzMode As ComboBox
    Friend WithEvents lblMinAnzModeDesc As Label
    Friend WithEvents lblMinAnzAdvDesc2 As Label
    Friend WithEvents cTime As DataGridViewTextBoxColumn
    Friend WithEvents cMo As DataGridViewTextBoxColumn
    Friend WithEvents cDi As DataGridViewTextBoxColumn
    Friend WithEvents cMi As DataGridViewTextBoxColumn
    Friend WithEvents cDo As DataGridViewTextBoxColumn
    Friend WithEvents cFr As DataGridViewTextBoxColumn
    Friend WithEvents cSa As DataGridViewTextBoxColumn
    Friend WithEvents cSo As DataGridViewTextBoxColumn
    Friend WithEvents ckAllowFeeEdit As CheckBox
End Class
