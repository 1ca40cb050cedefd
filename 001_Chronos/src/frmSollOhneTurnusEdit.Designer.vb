<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSollOhneTurnusEdit
    Inherits System.Windows.Forms.Form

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
        Dim dgTurnusAbw_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim cSollzeit_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim cLZ50_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim cLZ75_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim cLZ100_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim cTaetigkeitID_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim cGrundID_CellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.dtpDate = New System.Windows.Forms.DateTimePicker()
        Me.cbTaetigkeit = New System.Windows.Forms.ComboBox()
        Me.dgTurnusAbw = New System.Windows.Forms.DataGridView()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSollzeit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLZ50 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLZ75 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLZ100 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBeginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEnde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTaetigkeitID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTaetigkeit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGrundID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGrund = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDel = New System.Windows.Forms.DataGridViewImageColumn()
        Me.txtSollSumTag = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblHeaderText = New System.Windows.Forms.Label()
        Me.lblHeaderColor = New System.Windows.Forms.Label()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.miOptions = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miLZ_Visible = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickCloseOnSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickCompGrpTasks = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdTurnusTemplate = New System.Windows.Forms.ToolStripButton()
        Me.tscmdSplitJobs = New System.Windows.Forms.ToolStripButton()
        Me.lblSoll = New System.Windows.Forms.Label()
        Me.tlpHeader = New System.Windows.Forms.TableLayoutPanel()
        Me.lblKVItem = New Chronos.RoundedLabel()
        Me.lblKV = New System.Windows.Forms.Label()
        Me.picHeaderImg = New System.Windows.Forms.PictureBox()
        Me.tlpData = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelX1 = New Chronos.PanelX()
        Me.cbGrund = New System.Windows.Forms.ComboBox()
        Me.picIntervallList = New System.Windows.Forms.PictureBox()
        Me.dtpBegin = New System.Windows.Forms.DateTimePicker()
        Me.lblBegin = New System.Windows.Forms.Label()
        Me.cbAppearance = New System.Windows.Forms.ComboBox()
        Me.lblEnd = New System.Windows.Forms.Label()
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker()
        Me.xnudIntervall = New Chronos.NumericUpDownX()
        Me.lblIntervallDay = New System.Windows.Forms.Label()
        Me.lblIntervall = New System.Windows.Forms.Label()
        Me.cmdSpeichern = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtKommentar = New System.Windows.Forms.TextBox()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.ckAutoConfirm = New System.Windows.Forms.CheckBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cbKomSichtbarkeit = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dgTurnusAbw, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsHeader.SuspendLayout()
        Me.tlpHeader.SuspendLayout()
        CType(Me.picHeaderImg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpData.SuspendLayout()
        Me.PanelX1.SuspendLayout()
        CType(Me.picIntervallList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xnudIntervall, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDate
        '
        Me.lblDate.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(130, 8)
        Me.lblDate.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(48, 14)
        Me.lblDate.TabIndex = 0
        Me.lblDate.Text = "Datum"
        '
        'dtpDate
        '
        Me.dtpDate.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDate.Location = New System.Drawing.Point(184, 3)
        Me.dtpDate.Margin = New System.Windows.Forms.Padding(3, 3, 3, 1)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(115, 22)
        Me.dtpDate.TabIndex = 60
        '
        'cbTaetigkeit
        '
        Me.cbTaetigkeit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbTaetigkeit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTaetigkeit.FormattingEnabled = True
        Me.cbTaetigkeit.Location = New System.Drawing.Point(480, 49)
        Me.cbTaetigkeit.Name = "cbTaetigkeit"
        Me.cbTaetigkeit.Size = New System.Drawing.Size(93, 22)
        Me.cbTaetigkeit.TabIndex = 0
        Me.cbTaetigkeit.Visible = False
        '
        'dgTurnusAbw
        '
        Me.dgTurnusAbw.AllowUserToResizeRows = False
        Me.dgTurnusAbw.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgTurnusAbw.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cSollzeit, Me.cLZ50, Me.cLZ75, Me.cLZ100, Me.cBeginn, Me.cEnde, Me.cTaetigkeitID, Me.cTaetigkeit, Me.cGrundID, Me.cGrund, Me.cDel})
        dgTurnusAbw_CellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dgTurnusAbw_CellStyle.BackColor = System.Drawing.SystemColors.Window
        dgTurnusAbw_CellStyle.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dgTurnusAbw_CellStyle.ForeColor = System.Drawing.SystemColors.ControlText
        dgTurnusAbw_CellStyle.SelectionBackColor = System.Drawing.Color.LightBlue
        dgTurnusAbw_CellStyle.SelectionForeColor = System.Drawing.Color.Black
        dgTurnusAbw_CellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgTurnusAbw.DefaultCellStyle = dgTurnusAbw_CellStyle
        Me.dgTurnusAbw.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTurnusAbw.Location = New System.Drawing.Point(0, 0)
        Me.dgTurnusAbw.Name = "dgTurnusAbw"
        Me.dgTurnusAbw.RowHeadersWidth = 25
        Me.dgTurnusAbw.Size = New System.Drawing.Size(591, 85)
        Me.dgTurnusAbw.TabIndex = 1
        '
        'cID
        '
        Me.cID.DataPropertyName = "ID"
        Me.cID.HeaderText = "[H]ID"
        Me.cID.Name = "cID"
        Me.cID.ReadOnly = True
        Me.cID.Visible = False
        Me.cID.Width = 45
        '
        'cSollzeit
        '
        Me.cSollzeit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cSollzeit.DataPropertyName = "SollArbeitszeit"
        cSollzeit_CellStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        cSollzeit_CellStyle.Format = "F2"
        Me.cSollzeit.DefaultCellStyle = cSollzeit_CellStyle
        Me.cSollzeit.HeaderText = "SZ"
        Me.cSollzeit.MaxInputLength = 6
        Me.cSollzeit.Name = "cSollzeit"
        Me.cSollzeit.ReadOnly = True
        Me.cSollzeit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cSollzeit.Width = 29
        '
        'cLZ50
        '
        Me.cLZ50.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cLZ50.DataPropertyName = "LZ50"
        cLZ50_CellStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        cLZ50_CellStyle.Format = "F2"
        cLZ50_CellStyle.NullValue = "0"
        Me.cLZ50.DefaultCellStyle = cLZ50_CellStyle
        Me.cLZ50.HeaderText = "LZ50"
        Me.cLZ50.Name = "cLZ50"
        Me.cLZ50.ReadOnly = True
        Me.cLZ50.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cLZ50.Visible = False
        '
        'cLZ75
        '
        Me.cLZ75.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cLZ75.DataPropertyName = "LZ75"
        cLZ75_CellStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        cLZ75_CellStyle.Format = "F2"
        cLZ75_CellStyle.NullValue = "0"
        Me.cLZ75.DefaultCellStyle = cLZ75_CellStyle
        Me.cLZ75.HeaderText = "LZ75"
        Me.cLZ75.Name = "cLZ75"
        Me.cLZ75.ReadOnly = True
        Me.cLZ75.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cLZ75.Visible = False
        '
        'cLZ100
        '
        Me.cLZ100.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cLZ100.DataPropertyName = "LZ100"
        cLZ100_CellStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        cLZ100_CellStyle.Format = "F2"
        cLZ100_CellStyle.NullValue = "0"
        Me.cLZ100.DefaultCellStyle = cLZ100_CellStyle
        Me.cLZ100.HeaderText = "LZ100"
        Me.cLZ100.Name = "cLZ100"
        Me.cLZ100.ReadOnly = True
        Me.cLZ100.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cLZ100.Visible = False
        '
        'cBeginn
        '
        Me.cBeginn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cBeginn.DataPropertyName = "Beginn"
        Me.cBeginn.HeaderText = "Beginn"
        Me.cBeginn.MaxInputLength = 5
        Me.cBeginn.MinimumWidth = 60
        Me.cBeginn.Name = "cBeginn"
        Me.cBeginn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cBeginn.Width = 60
        '
        'cEnde
        '
        Me.cEnde.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cEnde.DataPropertyName = "Ende"
        Me.cEnde.HeaderText = "Ende"
        Me.cEnde.MaxInputLength = 5
        Me.cEnde.MinimumWidth = 60
        Me.cEnde.Name = "cEnde"
        Me.cEnde.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cEnde.Width = 60
        '
        'cTaetigkeitID
        '
        Me.cTaetigkeitID.DataPropertyName = "TaetigkeitID"
        cTaetigkeitID_CellStyle.NullValue = "0"
        Me.cTaetigkeitID.DefaultCellStyle = cTaetigkeitID_CellStyle
        Me.cTaetigkeitID.HeaderText = "[H]TaetigkeitID"
        Me.cTaetigkeitID.Name = "cTaetigkeitID"
        Me.cTaetigkeitID.Visible = False
        '
        'cTaetigkeit
        '
        Me.cTaetigkeit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cTaetigkeit.DataPropertyName = "Taetigkeit"
        Me.cTaetigkeit.HeaderText = "Tätigkeit"
        Me.cTaetigkeit.MinimumWidth = 150
        Me.cTaetigkeit.Name = "cTaetigkeit"
        Me.cTaetigkeit.ReadOnly = True
        Me.cTaetigkeit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cTaetigkeit.Width = 150
        '
        'cGrundID
        '
        Me.cGrundID.DataPropertyName = "GrundID"
        cGrundID_CellStyle.NullValue = "0"
        Me.cGrundID.DefaultCellStyle = cGrundID_CellStyle
        Me.cGrundID.HeaderText = "[H]GrundID"
        Me.cGrundID.Name = "cGrundID"
        Me.cGrundID.Visible = False
        '
        'cGrund
        '
        Me.cGrund.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cGrund.DataPropertyName = "Grund"
        Me.cGrund.HeaderText = "Abwesenheitsgrund"
        Me.cGrund.MinimumWidth = 150
        Me.cGrund.Name = "cGrund"
        Me.cGrund.ReadOnly = True
        Me.cGrund.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cDel
        '
        Me.cDel.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cDel.HeaderText = ""
        Me.cDel.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.cDel.Name = "cDel"
        Me.cDel.ReadOnly = True
        Me.cDel.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cDel.ToolTipText = "Zeile löschen"
        Me.cDel.Width = 21
        '
        'txtSollSumTag
        '
        Me.txtSollSumTag.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSollSumTag.Location = New System.Drawing.Point(530, 1)
        Me.txtSollSumTag.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.txtSollSumTag.MaxLength = 5
        Me.txtSollSumTag.Name = "txtSollSumTag"
        Me.txtSollSumTag.ReadOnly = True
        Me.tlpData.SetRowSpan(Me.txtSollSumTag, 2)
        Me.txtSollSumTag.Size = New System.Drawing.Size(64, 22)
        Me.txtSollSumTag.TabIndex = 22
        Me.txtSollSumTag.TabStop = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.tlpData.SetColumnSpan(Me.Label2, 4)
        Me.Label2.Location = New System.Drawing.Point(451, 0)
        Me.Label2.MinimumSize = New System.Drawing.Size(0, 22)
        Me.Label2.Name = "Label2"
        Me.tlpData.SetRowSpan(Me.Label2, 2)
        Me.Label2.Size = New System.Drawing.Size(73, 22)
        Me.Label2.TabIndex = 80
        Me.Label2.Text = "SZ Summe"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHeaderText
        '
        Me.lblHeaderText.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblHeaderText.AutoSize = True
        Me.lblHeaderText.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderText.Location = New System.Drawing.Point(27, 3)
        Me.lblHeaderText.Name = "lblHeaderText"
        Me.lblHeaderText.Size = New System.Drawing.Size(166, 18)
        Me.lblHeaderText.TabIndex = 81
        Me.lblHeaderText.Text = "Abweichung planen"
        '
        'lblHeaderColor
        '
        Me.lblHeaderColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeaderColor.Location = New System.Drawing.Point(0, 25)
        Me.lblHeaderColor.Name = "lblHeaderColor"
        Me.lblHeaderColor.Size = New System.Drawing.Size(597, 63)
        Me.lblHeaderColor.TabIndex = 82
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblUsername, Me.miOptions, Me.ToolStripSeparator1, Me.tscmdTurnusTemplate, Me.tscmdSplitJobs})
        Me.tsHeader.Location = New System.Drawing.Point(0, 0)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(597, 25)
        Me.tsHeader.TabIndex = 84
        Me.tsHeader.Text = "ToolStrip1"
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(91, 22)
        Me.tslblUsername.Text = "Max Beispiel"
        '
        'miOptions
        '
        Me.miOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miLZ_Visible, Me.mickCloseOnSave, Me.mickCompGrpTasks})
        Me.miOptions.Image = My.Resources.ApoM_Icons.emblem_system
        Me.miOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miOptions.Name = "miOptions"
        Me.miOptions.Size = New System.Drawing.Size(94, 22)
        Me.miOptions.Text = "&Optionen"
        '
        'miLZ_Visible
        '
        Me.miLZ_Visible.CheckOnClick = True
        Me.miLZ_Visible.Name = "miLZ_Visible"
        Me.miLZ_Visible.Size = New System.Drawing.Size(344, 22)
        Me.miLZ_Visible.Text = "&Lagezuschläge anzeigen"
        '
        'mickCloseOnSave
        '
        Me.mickCloseOnSave.Checked = True
        Me.mickCloseOnSave.CheckOnClick = True
        Me.mickCloseOnSave.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mickCloseOnSave.Name = "mickCloseOnSave"
        Me.mickCloseOnSave.Size = New System.Drawing.Size(344, 22)
        Me.mickCloseOnSave.Text = "Nach Speichern Fenster schließen"
        '
        'mickCompGrpTasks
        '
        Me.mickCompGrpTasks.CheckOnClick = True
        Me.mickCompGrpTasks.Name = "mickCompGrpTasks"
        Me.mickCompGrpTasks.Size = New System.Drawing.Size(344, 22)
        Me.mickCompGrpTasks.Text = "Apothekenübergreifende Tätigkeiten laden"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tscmdTurnusTemplate
        '
        Me.tscmdTurnusTemplate.Image = My.Resources.ApoM_Icons.software_update_available
        Me.tscmdTurnusTemplate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdTurnusTemplate.Name = "tscmdTurnusTemplate"
        Me.tscmdTurnusTemplate.Size = New System.Drawing.Size(133, 22)
        Me.tscmdTurnusTemplate.Text = "&Vorlage einfügen"
        '
        'tscmdSplitJobs
        '
        Me.tscmdSplitJobs.Image = My.Resources.ApoM_Icons.preferences_system_windows
        Me.tscmdSplitJobs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdSplitJobs.Name = "tscmdSplitJobs"
        Me.tscmdSplitJobs.Size = New System.Drawing.Size(139, 22)
        Me.tscmdSplitJobs.Text = "Zeit aufteilen [F3]"
        '
        'lblSoll
        '
        Me.lblSoll.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSoll.AutoSize = True
        Me.lblSoll.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblSoll.Location = New System.Drawing.Point(27, 29)
        Me.lblSoll.Name = "lblSoll"
        Me.lblSoll.Size = New System.Drawing.Size(114, 13)
        Me.lblSoll.TabIndex = 85
        Me.lblSoll.Text = "Tagessoll: [Zeiten]"
        '
        'tlpHeader
        '
        Me.tlpHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpHeader.ColumnCount = 4
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.Controls.Add(Me.lblKVItem, 3, 1)
        Me.tlpHeader.Controls.Add(Me.lblKV, 2, 1)
        Me.tlpHeader.Controls.Add(Me.picHeaderImg, 0, 0)
        Me.tlpHeader.Controls.Add(Me.lblHeaderText, 1, 0)
        Me.tlpHeader.Controls.Add(Me.lblSoll, 1, 1)
        Me.tlpHeader.Location = New System.Drawing.Point(12, 34)
        Me.tlpHeader.Name = "tlpHeader"
        Me.tlpHeader.RowCount = 3
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHeader.Size = New System.Drawing.Size(582, 55)
        Me.tlpHeader.TabIndex = 92
        '
        'lblKVItem
        '
        Me.lblKVItem.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblKVItem.AutoSize = True
        Me.lblKVItem.BackgroundColor = System.Drawing.Color.LightGray
        Me.lblKVItem.BackgroundStyle = Chronos.RoundedLabel.BackgroundType.Concav
        Me.lblKVItem.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKVItem.Location = New System.Drawing.Point(511, 24)
        Me.lblKVItem.Name = "lblKVItem"
        Me.lblKVItem.Padding = New System.Windows.Forms.Padding(5)
        Me.lblKVItem.Radius = 10
        Me.lblKVItem.Size = New System.Drawing.Size(68, 23)
        Me.lblKVItem.TabIndex = 95
        Me.lblKVItem.Text = "[KVitem]"
        Me.lblKVItem.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKV
        '
        Me.lblKV.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblKV.AutoSize = True
        Me.lblKV.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.lblKV.Location = New System.Drawing.Point(410, 29)
        Me.lblKV.Name = "lblKV"
        Me.lblKV.Size = New System.Drawing.Size(95, 13)
        Me.lblKV.TabIndex = 89
        Me.lblKV.Text = "KV laut Turnus:"
        '
        'picHeaderImg
        '
        Me.picHeaderImg.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picHeaderImg.Image = My.Resources.Resources.green_glossy_dot
        Me.picHeaderImg.Location = New System.Drawing.Point(3, 3)
        Me.picHeaderImg.Name = "picHeaderImg"
        Me.picHeaderImg.Size = New System.Drawing.Size(18, 18)
        Me.picHeaderImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picHeaderImg.TabIndex = 83
        Me.picHeaderImg.TabStop = False
        '
        'tlpData
        '
        Me.tlpData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpData.ColumnCount = 9
        Me.tlpData.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpData.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpData.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpData.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpData.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpData.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpData.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpData.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpData.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpData.Controls.Add(Me.PanelX1, 0, 3)
        Me.tlpData.Controls.Add(Me.picIntervallList, 3, 1)
        Me.tlpData.Controls.Add(Me.dtpBegin, 2, 1)
        Me.tlpData.Controls.Add(Me.lblBegin, 1, 1)
        Me.tlpData.Controls.Add(Me.txtSollSumTag, 8, 0)
        Me.tlpData.Controls.Add(Me.lblDate, 1, 0)
        Me.tlpData.Controls.Add(Me.dtpDate, 2, 0)
        Me.tlpData.Controls.Add(Me.cbAppearance, 0, 0)
        Me.tlpData.Controls.Add(Me.lblEnd, 1, 2)
        Me.tlpData.Controls.Add(Me.dtpEnd, 2, 2)
        Me.tlpData.Controls.Add(Me.xnudIntervall, 5, 2)
        Me.tlpData.Controls.Add(Me.lblIntervallDay, 6, 2)
        Me.tlpData.Controls.Add(Me.Label2, 4, 0)
        Me.tlpData.Controls.Add(Me.lblIntervall, 3, 2)
        Me.tlpData.Location = New System.Drawing.Point(0, 88)
        Me.tlpData.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpData.Name = "tlpData"
        Me.tlpData.RowCount = 4
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpData.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpData.Size = New System.Drawing.Size(597, 170)
        Me.tlpData.TabIndex = 93
        '
        'PanelX1
        '
        Me.tlpData.SetColumnSpan(Me.PanelX1, 9)
        Me.PanelX1.Controls.Add(Me.cbGrund)
        Me.PanelX1.Controls.Add(Me.cbTaetigkeit)
        Me.PanelX1.Controls.Add(Me.dgTurnusAbw)
        Me.PanelX1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelX1.Location = New System.Drawing.Point(3, 82)
        Me.PanelX1.Name = "PanelX1"
        Me.PanelX1.Size = New System.Drawing.Size(591, 85)
        Me.PanelX1.TabIndex = 97
        '
        'cbGrund
        '
        Me.cbGrund.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbGrund.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrund.FormattingEnabled = True
        Me.cbGrund.Location = New System.Drawing.Point(480, 21)
        Me.cbGrund.Name = "cbGrund"
        Me.cbGrund.Size = New System.Drawing.Size(93, 22)
        Me.cbGrund.TabIndex = 0
        Me.cbGrund.Visible = False
        '
        'picIntervallList
        '
        Me.picIntervallList.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.picIntervallList.Image = My.Resources.ApoM_Icons.help_browser
        Me.picIntervallList.Location = New System.Drawing.Point(305, 29)
        Me.picIntervallList.Name = "picIntervallList"
        Me.picIntervallList.Size = New System.Drawing.Size(21, 21)
        Me.picIntervallList.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picIntervallList.TabIndex = 117
        Me.picIntervallList.TabStop = False
        '
        'dtpBegin
        '
        Me.dtpBegin.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtpBegin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpBegin.Location = New System.Drawing.Point(184, 28)
        Me.dtpBegin.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.dtpBegin.Name = "dtpBegin"
        Me.dtpBegin.Size = New System.Drawing.Size(115, 22)
        Me.dtpBegin.TabIndex = 70
        '
        'lblBegin
        '
        Me.lblBegin.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblBegin.AutoSize = True
        Me.lblBegin.Location = New System.Drawing.Point(148, 32)
        Me.lblBegin.Name = "lblBegin"
        Me.lblBegin.Size = New System.Drawing.Size(30, 14)
        Me.lblBegin.TabIndex = 95
        Me.lblBegin.Text = "Von"
        '
        'cbAppearance
        '
        Me.cbAppearance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAppearance.FormattingEnabled = True
        Me.cbAppearance.Location = New System.Drawing.Point(3, 3)
        Me.cbAppearance.Name = "cbAppearance"
        Me.tlpData.SetRowSpan(Me.cbAppearance, 2)
        Me.cbAppearance.Size = New System.Drawing.Size(121, 22)
        Me.cbAppearance.TabIndex = 50
        '
        'lblEnd
        '
        Me.lblEnd.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblEnd.AutoSize = True
        Me.lblEnd.Location = New System.Drawing.Point(153, 59)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(25, 14)
        Me.lblEnd.TabIndex = 96
        Me.lblEnd.Text = "Bis"
        '
        'dtpEnd
        '
        Me.dtpEnd.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEnd.Location = New System.Drawing.Point(184, 55)
        Me.dtpEnd.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(115, 22)
        Me.dtpEnd.TabIndex = 80
        '
        'xnudIntervall
        '
        Me.xnudIntervall.HideButtons = False
        Me.xnudIntervall.Location = New System.Drawing.Point(370, 54)
        Me.xnudIntervall.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.xnudIntervall.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.xnudIntervall.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.xnudIntervall.Name = "xnudIntervall"
        Me.xnudIntervall.Size = New System.Drawing.Size(49, 22)
        Me.xnudIntervall.TabIndex = 95
        Me.xnudIntervall.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblIntervallDay
        '
        Me.lblIntervallDay.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblIntervallDay.AutoSize = True
        Me.tlpData.SetColumnSpan(Me.lblIntervallDay, 3)
        Me.lblIntervallDay.Location = New System.Drawing.Point(425, 59)
        Me.lblIntervallDay.Name = "lblIntervallDay"
        Me.lblIntervallDay.Size = New System.Drawing.Size(37, 14)
        Me.lblIntervallDay.TabIndex = 95
        Me.lblIntervallDay.Text = "Tage"
        '
        'lblIntervall
        '
        Me.lblIntervall.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblIntervall.AutoSize = True
        Me.tlpData.SetColumnSpan(Me.lblIntervall, 2)
        Me.lblIntervall.Location = New System.Drawing.Point(305, 59)
        Me.lblIntervall.Name = "lblIntervall"
        Me.lblIntervall.Size = New System.Drawing.Size(59, 14)
        Me.lblIntervall.TabIndex = 97
        Me.lblIntervall.Text = "Intervall"
        '
        'cmdSpeichern
        '
        Me.cmdSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSpeichern.AutoSize = True
        Me.cmdSpeichern.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdSpeichern.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSpeichern.Image = My.Resources.ApoM_Icons.document_save
        Me.cmdSpeichern.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSpeichern.Location = New System.Drawing.Point(12, 286)
        Me.cmdSpeichern.Name = "cmdSpeichern"
        Me.cmdSpeichern.Padding = New System.Windows.Forms.Padding(1)
        Me.cmdSpeichern.Size = New System.Drawing.Size(113, 40)
        Me.cmdSpeichern.TabIndex = 20
        Me.cmdSpeichern.Text = "&Speichern"
        Me.cmdSpeichern.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSpeichern.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSpeichern.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 264)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 14)
        Me.Label3.TabIndex = 81
        Me.Label3.Text = "Kommentar"
        '
        'txtKommentar
        '
        Me.txtKommentar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKommentar.Location = New System.Drawing.Point(228, 261)
        Me.txtKommentar.Margin = New System.Windows.Forms.Padding(0)
        Me.txtKommentar.MaxLength = 50
        Me.txtKommentar.Name = "txtKommentar"
        Me.txtKommentar.Size = New System.Drawing.Size(357, 22)
        Me.txtKommentar.TabIndex = 15
        '
        'txtStatus
        '
        Me.txtStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStatus.BackColor = System.Drawing.Color.PaleGreen
        Me.txtStatus.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatus.Location = New System.Drawing.Point(325, 303)
        Me.txtStatus.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.txtStatus.MaxLength = 5
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ReadOnly = True
        Me.txtStatus.Size = New System.Drawing.Size(136, 22)
        Me.txtStatus.TabIndex = 95
        Me.txtStatus.TabStop = False
        Me.txtStatus.Text = "Neu"
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ckAutoConfirm
        '
        Me.ckAutoConfirm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ckAutoConfirm.AutoSize = True
        Me.ckAutoConfirm.Location = New System.Drawing.Point(131, 305)
        Me.ckAutoConfirm.Name = "ckAutoConfirm"
        Me.ckAutoConfirm.Size = New System.Drawing.Size(136, 18)
        Me.ckAutoConfirm.TabIndex = 25
        Me.ckAutoConfirm.Text = "Sofort bestätigen"
        Me.ckAutoConfirm.UseVisualStyleBackColor = True
        Me.ckAutoConfirm.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.AutoSize = True
        Me.cmdCancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdCancel.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Image = My.Resources.ApoM_Icons.process_stop
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(467, 286)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Padding = New System.Windows.Forms.Padding(1)
        Me.cmdCancel.Size = New System.Drawing.Size(118, 40)
        Me.cmdCancel.TabIndex = 30
        Me.cmdCancel.Text = "&Abbrechen"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cbKomSichtbarkeit
        '
        Me.cbKomSichtbarkeit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbKomSichtbarkeit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKomSichtbarkeit.FormattingEnabled = True
        Me.cbKomSichtbarkeit.Location = New System.Drawing.Point(97, 261)
        Me.cbKomSichtbarkeit.Name = "cbKomSichtbarkeit"
        Me.cbKomSichtbarkeit.Size = New System.Drawing.Size(128, 22)
        Me.cbKomSichtbarkeit.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(266, 306)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 14)
        Me.Label1.TabIndex = 96
        Me.Label1.Text = "Status:"
        '
        'frmSollOhneTurnusEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(597, 338)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbKomSichtbarkeit)
        Me.Controls.Add(Me.tsHeader)
        Me.Controls.Add(Me.tlpData)
        Me.Controls.Add(Me.tlpHeader)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdSpeichern)
        Me.Controls.Add(Me.lblHeaderColor)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.ckAutoConfirm)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.txtKommentar)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(560, 350)
        Me.Name = "frmSollOhneTurnusEdit"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Abweichung planen"
        CType(Me.dgTurnusAbw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.tlpHeader.ResumeLayout(False)
        Me.tlpHeader.PerformLayout()
        CType(Me.picHeaderImg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpData.ResumeLayout(False)
        Me.tlpData.PerformLayout()
        Me.PanelX1.ResumeLayout(False)
        CType(Me.picIntervallList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xnudIntervall, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDate As Label
    Friend WithEvents dtpDate As DateTimePicker
    Friend WithEvents cbTaetigkeit As ComboBox
    Friend WithEvents cmdSpeichern As Button
    Friend WithEvents dgTurnusAbw As DataGridView
    Friend WithEvents txtSollSumTag As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lblHeaderText As Label
    Friend WithEvents lblHeaderColor As Label
    Friend WithEvents picHeaderImg As PictureBox
    Friend WithEvents tsHeader As ToolStrip
    Friend WithEvents miOptions As ToolStripDropDownButton
    Friend WithEvents miLZ_Visible As ToolStripMenuItem
    Friend WithEvents lblSoll As Label
    Friend WithEvents tlpHeader As TableLayoutPanel
    Friend WithEvents lblKV As Label
    Friend WithEvents tlpData As TableLayoutPanel
    Friend WithEvents Label3 As Label
    Friend WithEvents txtKommentar As TextBox
    Friend WithEvents mickCloseOnSave As ToolStripMenuItem
    Friend WithEvents cbGrund As ComboBox
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tscmdTurnusTemplate As ToolStripButton
    Friend WithEvents mickCompGrpTasks As ToolStripMenuItem
    Friend WithEvents lblKVItem As RoundedLabel
    Friend WithEvents dtpBegin As DateTimePicker
    Friend WithEvents lblBegin As Label
    Friend WithEvents lblEnd As Label
    Friend WithEvents dtpEnd As DateTimePicker
    Friend WithEvents xnudIntervall As NumericUpDownX
    Friend WithEvents lblIntervall As Label
    Friend WithEvents cbAppearance As ComboBox
    Friend WithEvents lblIntervallDay As Label
    Friend WithEvents picIntervallList As PictureBox
    Friend WithEvents tslblUsername As ToolStripLabel
    Friend WithEvents txtStatus As TextBox
    Friend WithEvents ckAutoConfirm As CheckBox
    Friend WithEvents cmdCancel As Button
    Friend WithEvents cID As DataGridViewTextBoxColumn
    Friend WithEvents cSollzeit As DataGridViewTextBoxColumn
    Friend WithEvents cLZ50 As DataGridViewTextBoxColumn
    Friend WithEvents cLZ75 As DataGridViewTextBoxColumn
    Friend WithEvents cLZ100 As DataGridViewTextBoxColumn
    Friend WithEvents cBeginn As DataGridViewTextBoxColumn
    Friend WithEvents cEnde As DataGridViewTextBoxColumn
    Friend WithEvents cTaetigkeitID As DataGridViewTextBoxColumn
    Friend WithEvents cTaetigkeit As DataGridViewTextBoxColumn
    Friend WithEvents cGrundID As DataGridViewTextBoxColumn
    Friend WithEvents cGrund As DataGridViewTextBoxColumn
    Friend WithEvents cDel As DataGridViewImageColumn
    Friend WithEvents cbKomSichtbarkeit As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents PanelX1 As PanelX
    Friend WithEvents tscmdSplitJobs As ToolStripButton
End Class
