<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTurnusV3
    Inherits Chronos.ATFormEx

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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTurnusV3))
        Me.tsTurnus = New System.Windows.Forms.ToolStrip()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.tsmiOptionen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmiLockActiveTurnus = New System.Windows.Forms.ToolStripMenuItem()
        Me.miLZ_Visible = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdNew = New System.Windows.Forms.ToolStripSplitButton()
        Me.tscmdNewCopyThis = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdNewCopyMA = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tscmdEdit = New System.Windows.Forms.ToolStripButton()
        Me.tscmdSave = New System.Windows.Forms.ToolStripButton()
        Me.tsSplitterRotate = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdRotate = New System.Windows.Forms.ToolStripButton()
        Me.pDetailContainer = New System.Windows.Forms.Panel()
        Me.nudWeeklyHours = New Chronos.NumericUpDownX()
        Me.lblBeginn = New System.Windows.Forms.Label()
        Me.dtpTurnusStart = New System.Windows.Forms.DateTimePicker()
        Me.lblRythmus = New System.Windows.Forms.Label()
        Me.nudRythm = New Chronos.NumericUpDownX()
        Me.lblWS = New System.Windows.Forms.Label()
        Me.lblKVList = New System.Windows.Forms.Label()
        Me.cbKVList = New System.Windows.Forms.ComboBox()
        Me.cbTurnusse = New System.Windows.Forms.ComboBox()
        Me.ckArbeitswochen = New System.Windows.Forms.CheckBox()
        Me.lblSZTurnusSum = New System.Windows.Forms.Label()
        Me.nudWeeklyDiff = New Chronos.NumericUpDownX()
        Me.pDoc = New System.Drawing.Printing.PrintDocument()
        Me.pDlg = New System.Windows.Forms.PrintDialog()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ckExcludeLZ = New System.Windows.Forms.CheckBox()
        Me.ckWeeklyDiff = New System.Windows.Forms.CheckBox()
        Me.ssFooter = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblTurnusDateUpdate = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ttInfo = New System.Windows.Forms.ToolTip(Me.components)
        Me.scMain = New System.Windows.Forms.SplitContainer()
        Me.dgIndex = New Chronos.DataGridViewX()
        Me.cIndex_Id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cIndex_Datum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cIndex_WS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsIndex = New System.Windows.Forms.ToolStrip()
        Me.tstxtIndex = New System.Windows.Forms.ToolStripLabel()
        Me.tsTurnus.SuspendLayout()
        CType(Me.nudWeeklyHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRythm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWeeklyDiff, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ssFooter.SuspendLayout()
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scMain.Panel1.SuspendLayout()
        Me.scMain.Panel2.SuspendLayout()
        Me.scMain.SuspendLayout()
        CType(Me.dgIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsIndex.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsTurnus
        '
        Me.tsTurnus.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsTurnus.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTurnus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblUsername, Me.tsmiOptionen, Me.tscmdRefresh, Me.tscmdPrint, Me.ToolStripSeparator1, Me.tscmdNew, Me.tscmdLoeschen, Me.tscmdEdit, Me.tscmdSave, Me.tsSplitterRotate, Me.tscmdRotate})
        Me.tsTurnus.Location = New System.Drawing.Point(3, 30)
        Me.tsTurnus.Name = "tsTurnus"
        Me.tsTurnus.Size = New System.Drawing.Size(870, 39)
        Me.tsTurnus.TabIndex = 86
        Me.tsTurnus.Text = "ToolStrip1"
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
        Me.tsmiOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiLockActiveTurnus, Me.miLZ_Visible})
        Me.tsmiOptionen.Image = My.Resources.ApoM_Icons.emblem_system
        Me.tsmiOptionen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmiOptionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiOptionen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiOptionen.Name = "tsmiOptionen"
        Me.tsmiOptionen.Size = New System.Drawing.Size(45, 36)
        Me.tsmiOptionen.Text = "&Optionen"
        Me.tsmiOptionen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tsmiLockActiveTurnus
        '
        Me.tsmiLockActiveTurnus.Checked = True
        Me.tsmiLockActiveTurnus.CheckOnClick = True
        Me.tsmiLockActiveTurnus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmiLockActiveTurnus.Name = "tsmiLockActiveTurnus"
        Me.tsmiLockActiveTurnus.Size = New System.Drawing.Size(305, 22)
        Me.tsmiLockActiveTurnus.Text = "Sperre Bearbeitung aktiver Turnusse"
        '
        'miLZ_Visible
        '
        Me.miLZ_Visible.CheckOnClick = True
        Me.miLZ_Visible.Name = "miLZ_Visible"
        Me.miLZ_Visible.Size = New System.Drawing.Size(305, 22)
        Me.miLZ_Visible.Text = "Lagezuschläge anzeigen"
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdNew
        '
        Me.tscmdNew.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdNewCopyThis, Me.tscmdNewCopyMA})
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
        Me.tscmdNewCopyThis.Size = New System.Drawing.Size(284, 38)
        Me.tscmdNewCopyThis.Text = "&Kopie von aktuell Angezeigtem"
        Me.tscmdNewCopyThis.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdNewCopyMA
        '
        Me.tscmdNewCopyMA.Image = My.Resources.ApoM_Icons.address_book_new
        Me.tscmdNewCopyMA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdNewCopyMA.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdNewCopyMA.Name = "tscmdNewCopyMA"
        Me.tscmdNewCopyMA.Size = New System.Drawing.Size(284, 38)
        Me.tscmdNewCopyMA.Text = "Kopie von anderem &Mitarbeiter"
        Me.tscmdNewCopyMA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.tscmdEdit.Size = New System.Drawing.Size(112, 36)
        Me.tscmdEdit.Text = "&Bearbeiten"
        Me.tscmdEdit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdSave
        '
        Me.tscmdSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdSave.Enabled = False
        Me.tscmdSave.Image = My.Resources.ApoM_Icons.document_save
        Me.tscmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdSave.Name = "tscmdSave"
        Me.tscmdSave.Size = New System.Drawing.Size(105, 36)
        Me.tscmdSave.Text = "&Speichern"
        Me.tscmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tscmdSave.Visible = False
        '
        'tsSplitterRotate
        '
        Me.tsSplitterRotate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsSplitterRotate.Name = "tsSplitterRotate"
        Me.tsSplitterRotate.Size = New System.Drawing.Size(6, 39)
        Me.tsSplitterRotate.Visible = False
        '
        'tscmdRotate
        '
        Me.tscmdRotate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRotate.Image = My.Resources.ApoM_Icons.view_switch
        Me.tscmdRotate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdRotate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRotate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRotate.Name = "tscmdRotate"
        Me.tscmdRotate.Size = New System.Drawing.Size(147, 36)
        Me.tscmdRotate.Text = "&Wochen rotieren"
        Me.tscmdRotate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tscmdRotate.ToolTipText = "Wochen werden rotiert. (W1 wird W2, W2 wird W3, .... letzte W wird W1)"
        Me.tscmdRotate.Visible = False
        '
        'pDetailContainer
        '
        Me.pDetailContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pDetailContainer.AutoScroll = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.pDetailContainer, 8)
        Me.pDetailContainer.Location = New System.Drawing.Point(0, 84)
        Me.pDetailContainer.Margin = New System.Windows.Forms.Padding(0)
        Me.pDetailContainer.Name = "pDetailContainer"
        Me.pDetailContainer.Size = New System.Drawing.Size(741, 450)
        Me.pDetailContainer.TabIndex = 40
        '
        'nudWeeklyHours
        '
        Me.nudWeeklyHours.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudWeeklyHours.DecimalPlaces = 2
        Me.nudWeeklyHours.Enabled = False
        Me.nudWeeklyHours.HideButtons = False
        Me.nudWeeklyHours.Location = New System.Drawing.Point(348, 3)
        Me.nudWeeklyHours.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.nudWeeklyHours.Maximum = New Decimal(New Integer() {80, 0, 0, 0})
        Me.nudWeeklyHours.Name = "nudWeeklyHours"
        Me.nudWeeklyHours.Size = New System.Drawing.Size(66, 22)
        Me.nudWeeklyHours.TabIndex = 10
        Me.nudWeeklyHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudWeeklyHours.Value = New Decimal(New Integer() {2000, 0, 0, 131072})
        '
        'lblBeginn
        '
        Me.lblBeginn.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblBeginn.AutoSize = True
        Me.lblBeginn.Location = New System.Drawing.Point(42, 7)
        Me.lblBeginn.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.lblBeginn.Name = "lblBeginn"
        Me.lblBeginn.Size = New System.Drawing.Size(50, 14)
        Me.lblBeginn.TabIndex = 0
        Me.lblBeginn.Text = "Beginn"
        '
        'dtpTurnusStart
        '
        Me.dtpTurnusStart.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.TableLayoutPanel1.SetColumnSpan(Me.dtpTurnusStart, 2)
        Me.dtpTurnusStart.Enabled = False
        Me.dtpTurnusStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTurnusStart.Location = New System.Drawing.Point(96, 3)
        Me.dtpTurnusStart.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.dtpTurnusStart.Name = "dtpTurnusStart"
        Me.dtpTurnusStart.Size = New System.Drawing.Size(122, 22)
        Me.dtpTurnusStart.TabIndex = 5
        '
        'lblRythmus
        '
        Me.lblRythmus.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblRythmus.AutoSize = True
        Me.lblRythmus.Location = New System.Drawing.Point(31, 35)
        Me.lblRythmus.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblRythmus.Name = "lblRythmus"
        Me.lblRythmus.Size = New System.Drawing.Size(61, 14)
        Me.lblRythmus.TabIndex = 1
        Me.lblRythmus.Text = "Rythmus"
        '
        'nudRythm
        '
        Me.nudRythm.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.nudRythm.Enabled = False
        Me.nudRythm.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudRythm.HideButtons = False
        Me.nudRythm.Location = New System.Drawing.Point(96, 31)
        Me.nudRythm.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.nudRythm.Maximum = New Decimal(New Integer() {26, 0, 0, 0})
        Me.nudRythm.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRythm.Name = "nudRythm"
        Me.nudRythm.Size = New System.Drawing.Size(47, 22)
        Me.nudRythm.TabIndex = 15
        Me.nudRythm.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblWS
        '
        Me.lblWS.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblWS.AutoSize = True
        Me.lblWS.Location = New System.Drawing.Point(235, 7)
        Me.lblWS.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblWS.Name = "lblWS"
        Me.lblWS.Size = New System.Drawing.Size(109, 14)
        Me.lblWS.TabIndex = 2
        Me.lblWS.Text = "Wochenstunden"
        '
        'lblKVList
        '
        Me.lblKVList.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblKVList.AutoSize = True
        Me.lblKVList.Location = New System.Drawing.Point(4, 63)
        Me.lblKVList.Margin = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.lblKVList.Name = "lblKVList"
        Me.lblKVList.Size = New System.Drawing.Size(88, 14)
        Me.lblKVList.TabIndex = 2
        Me.lblKVList.Text = "Kollektivvert."
        '
        'cbKVList
        '
        Me.cbKVList.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbKVList, 2)
        Me.cbKVList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKVList.FormattingEnabled = True
        Me.cbKVList.Location = New System.Drawing.Point(96, 59)
        Me.cbKVList.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbKVList.Name = "cbKVList"
        Me.cbKVList.Size = New System.Drawing.Size(122, 22)
        Me.cbKVList.TabIndex = 30
        '
        'cbTurnusse
        '
        Me.cbTurnusse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbTurnusse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTurnusse.FormattingEnabled = True
        Me.cbTurnusse.Location = New System.Drawing.Point(30, 55)
        Me.cbTurnusse.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbTurnusse.Name = "cbTurnusse"
        Me.cbTurnusse.Size = New System.Drawing.Size(85, 22)
        Me.cbTurnusse.TabIndex = 0
        Me.cbTurnusse.Visible = False
        '
        'ckArbeitswochen
        '
        Me.ckArbeitswochen.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ckArbeitswochen.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.ckArbeitswochen, 2)
        Me.ckArbeitswochen.Enabled = False
        Me.ckArbeitswochen.Location = New System.Drawing.Point(425, 61)
        Me.ckArbeitswochen.Margin = New System.Windows.Forms.Padding(7, 3, 3, 3)
        Me.ckArbeitswochen.Name = "ckArbeitswochen"
        Me.ckArbeitswochen.Size = New System.Drawing.Size(119, 18)
        Me.ckArbeitswochen.TabIndex = 35
        Me.ckArbeitswochen.Text = "Arbeitswochen"
        Me.ckArbeitswochen.UseVisualStyleBackColor = True
        '
        'lblSZTurnusSum
        '
        Me.lblSZTurnusSum.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSZTurnusSum.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblSZTurnusSum, 2)
        Me.lblSZTurnusSum.Cursor = System.Windows.Forms.Cursors.Help
        Me.lblSZTurnusSum.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSZTurnusSum.Location = New System.Drawing.Point(422, 16)
        Me.lblSZTurnusSum.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSZTurnusSum.Name = "lblSZTurnusSum"
        Me.TableLayoutPanel1.SetRowSpan(Me.lblSZTurnusSum, 2)
        Me.lblSZTurnusSum.Size = New System.Drawing.Size(143, 23)
        Me.lblSZTurnusSum.TabIndex = 21
        Me.lblSZTurnusSum.Text = "20,00 / 20,00"
        '
        'nudWeeklyDiff
        '
        Me.nudWeeklyDiff.DecimalPlaces = 2
        Me.nudWeeklyDiff.HideButtons = False
        Me.nudWeeklyDiff.Location = New System.Drawing.Point(347, 31)
        Me.nudWeeklyDiff.Minimum = New Decimal(New Integer() {20, 0, 0, -2147483648})
        Me.nudWeeklyDiff.Name = "nudWeeklyDiff"
        Me.nudWeeklyDiff.Size = New System.Drawing.Size(67, 22)
        Me.nudWeeklyDiff.TabIndex = 25
        Me.nudWeeklyDiff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudWeeklyDiff.Value = New Decimal(New Integer() {20, 0, 0, -2147483648})
        '
        'pDlg
        '
        Me.pDlg.UseEXDialog = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 8
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ckExcludeLZ, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.pDetailContainer, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ckWeeklyDiff, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBeginn, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblKVList, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.dtpTurnusStart, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbKVList, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.nudRythm, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRythmus, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblWS, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSZTurnusSum, 5, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.nudWeeklyDiff, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.nudWeeklyHours, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ckArbeitswochen, 5, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(741, 534)
        Me.TableLayoutPanel1.TabIndex = 91
        '
        'ckExcludeLZ
        '
        Me.ckExcludeLZ.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ckExcludeLZ.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.ckExcludeLZ, 2)
        Me.ckExcludeLZ.Location = New System.Drawing.Point(225, 61)
        Me.ckExcludeLZ.Name = "ckExcludeLZ"
        Me.ckExcludeLZ.Size = New System.Drawing.Size(148, 18)
        Me.ckExcludeLZ.TabIndex = 93
        Me.ckExcludeLZ.Text = "LZ nicht inkludieren"
        Me.ttInfo.SetToolTip(Me.ckExcludeLZ, "Wenn ausgewählt, werden Lagezuschläge des Kollektivvertrages nicht zur Summe der " &
        "Normalarbeitszeit im Turnus addiert. Anfallende Lagezuschläge erzeugen dadurch e" &
        "in Plus am jeweiligen Tag.")
        Me.ckExcludeLZ.UseVisualStyleBackColor = True
        '
        'ckWeeklyDiff
        '
        Me.ckWeeklyDiff.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ckWeeklyDiff.AutoSize = True
        Me.ckWeeklyDiff.Location = New System.Drawing.Point(225, 33)
        Me.ckWeeklyDiff.Name = "ckWeeklyDiff"
        Me.ckWeeklyDiff.Size = New System.Drawing.Size(116, 18)
        Me.ckWeeklyDiff.TabIndex = 20
        Me.ckWeeklyDiff.Text = "Ungeplant (w)"
        Me.ckWeeklyDiff.UseVisualStyleBackColor = True
        '
        'ssFooter
        '
        Me.ssFooter.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.lblTurnusDateUpdate})
        Me.ssFooter.Location = New System.Drawing.Point(3, 603)
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.Size = New System.Drawing.Size(870, 22)
        Me.ssFooter.TabIndex = 92
        Me.ssFooter.Text = "ssFooter"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(715, 17)
        Me.ToolStripStatusLabel1.Spring = True
        '
        'lblTurnusDateUpdate
        '
        Me.lblTurnusDateUpdate.Name = "lblTurnusDateUpdate"
        Me.lblTurnusDateUpdate.Size = New System.Drawing.Size(140, 17)
        Me.lblTurnusDateUpdate.Text = "Letzte Änderung: nie"
        '
        'ttInfo
        '
        Me.ttInfo.IsBalloon = True
        Me.ttInfo.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ttInfo.ToolTipTitle = "Information"
        '
        'scMain
        '
        Me.scMain.BackColor = System.Drawing.Color.LightGray
        Me.scMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.scMain.Location = New System.Drawing.Point(3, 69)
        Me.scMain.Name = "scMain"
        '
        'scMain.Panel1
        '
        Me.scMain.Panel1.BackColor = System.Drawing.Color.White
        Me.scMain.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'scMain.Panel2
        '
        Me.scMain.Panel2.Controls.Add(Me.cbTurnusse)
        Me.scMain.Panel2.Controls.Add(Me.dgIndex)
        Me.scMain.Panel2.Controls.Add(Me.tsIndex)
        Me.scMain.Panel2MinSize = 125
        Me.scMain.Size = New System.Drawing.Size(870, 534)
        Me.scMain.SplitterDistance = 741
        Me.scMain.TabIndex = 93
        '
        'dgIndex
        '
        Me.dgIndex.AllowUserToAddRows = False
        Me.dgIndex.AllowUserToDeleteRows = False
        Me.dgIndex.AllowUserToResizeColumns = False
        Me.dgIndex.AllowUserToResizeRows = False
        Me.dgIndex.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCellsExceptHeader
        Me.dgIndex.BackgroundColor = System.Drawing.Color.White
        Me.dgIndex.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgIndex.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgIndex.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgIndex.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cIndex_Id, Me.cIndex_Datum, Me.cIndex_WS})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgIndex.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgIndex.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgIndex.HighlightColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgIndex.HighlightIgnoreCols = Nothing
        Me.dgIndex.HighlightMode = Chronos.DataGridViewX.HighlightModes.FullRow
        Me.dgIndex.HighlightOnMouseOver = True
        Me.dgIndex.Location = New System.Drawing.Point(0, 25)
        Me.dgIndex.MultiSelect = False
        Me.dgIndex.Name = "dgIndex"
        Me.dgIndex.ReadOnly = True
        Me.dgIndex.RowHeadersVisible = False
        Me.dgIndex.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgIndex.Size = New System.Drawing.Size(125, 509)
        Me.dgIndex.TabIndex = 94
        '
        'cIndex_Id
        '
        Me.cIndex_Id.DataPropertyName = "Id"
        Me.cIndex_Id.HeaderText = "ID"
        Me.cIndex_Id.Name = "cIndex_Id"
        Me.cIndex_Id.ReadOnly = True
        Me.cIndex_Id.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cIndex_Id.Visible = False
        Me.cIndex_Id.Width = 5
        '
        'cIndex_Datum
        '
        Me.cIndex_Datum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cIndex_Datum.DataPropertyName = "Datum"
        Me.cIndex_Datum.HeaderText = "Datum"
        Me.cIndex_Datum.Name = "cIndex_Datum"
        Me.cIndex_Datum.ReadOnly = True
        Me.cIndex_Datum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cIndex_Datum.Width = 54
        '
        'cIndex_WS
        '
        Me.cIndex_WS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cIndex_WS.DataPropertyName = "WS"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cIndex_WS.DefaultCellStyle = DataGridViewCellStyle2
        Me.cIndex_WS.HeaderText = "WS"
        Me.cIndex_WS.MinimumWidth = 25
        Me.cIndex_WS.Name = "cIndex_WS"
        Me.cIndex_WS.ReadOnly = True
        Me.cIndex_WS.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'tsIndex
        '
        Me.tsIndex.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.tsIndex.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsIndex.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstxtIndex})
        Me.tsIndex.Location = New System.Drawing.Point(0, 0)
        Me.tsIndex.Name = "tsIndex"
        Me.tsIndex.Size = New System.Drawing.Size(125, 25)
        Me.tsIndex.TabIndex = 95
        Me.tsIndex.Text = "ToolStrip1"
        '
        'tstxtIndex
        '
        Me.tstxtIndex.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstxtIndex.Name = "tstxtIndex"
        Me.tstxtIndex.Size = New System.Drawing.Size(92, 22)
        Me.tstxtIndex.Text = "Turnus laden"
        '
        'frmTurnusV3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(876, 628)
        Me.Controls.Add(Me.scMain)
        Me.Controls.Add(Me.ssFooter)
        Me.Controls.Add(Me.tsTurnus)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Pinup
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.software_update_available
        Me.KeyPreview = True
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(765, 346)
        Me.Name = "frmTurnusV3"
        Me.Text = "Turnus"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsTurnus, 0)
        Me.Controls.SetChildIndex(Me.ssFooter, 0)
        Me.Controls.SetChildIndex(Me.scMain, 0)
        Me.tsTurnus.ResumeLayout(False)
        Me.tsTurnus.PerformLayout()
        CType(Me.nudWeeklyHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRythm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWeeklyDiff, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        Me.scMain.Panel1.ResumeLayout(False)
        Me.scMain.Panel2.ResumeLayout(False)
        Me.scMain.Panel2.PerformLayout()
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scMain.ResumeLayout(False)
        CType(Me.dgIndex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsIndex.ResumeLayout(False)
        Me.tsIndex.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsTurnus As ToolStrip
    Friend WithEvents tscmdRefresh As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tscmdLoeschen As ToolStripButton
    Friend WithEvents tscmdEdit As ToolStripButton
    Friend WithEvents tscmdSave As ToolStripButton
    Friend WithEvents tslblUsername As ToolStripLabel
    Friend WithEvents tsmiOptionen As ToolStripDropDownButton
    Friend WithEvents tsmiLockActiveTurnus As ToolStripMenuItem
    Friend WithEvents tscmdNew As ToolStripSplitButton
    Friend WithEvents tscmdNewCopyThis As ToolStripMenuItem
    Friend WithEvents tscmdNewCopyMA As ToolStripMenuItem
    Friend WithEvents lblBeginn As Label
    Friend WithEvents cbTurnusse As ComboBox
    Friend WithEvents dtpTurnusStart As DateTimePicker
    Friend WithEvents lblRythmus As Label
    Friend WithEvents nudRythm As NumericUpDownX
    Friend WithEvents lblSZTurnusSum As Label
    Friend WithEvents lblWS As Label
    Friend WithEvents nudWeeklyHours As NumericUpDownX
    Friend WithEvents pDetailContainer As Panel
    Friend WithEvents ckArbeitswochen As CheckBox
    Friend WithEvents cbKVList As ComboBox
    Friend WithEvents lblKVList As Label
    Friend WithEvents miLZ_Visible As ToolStripMenuItem
    Friend WithEvents tscmdPrint As ToolStripButton
    Friend WithEvents pDoc As Printing.PrintDocument
    Friend WithEvents pDlg As PrintDialog
    Friend WithEvents nudWeeklyDiff As NumericUpDownX
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents ckWeeklyDiff As CheckBox
    Friend WithEvents tscmdRotate As ToolStripButton
    Friend WithEvents tsSplitterRotate As ToolStripSeparator
    Friend WithEvents ssFooter As StatusStrip
    Friend WithEvents lblTurnusDateUpdate As ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ckExcludeLZ As CheckBox
    Friend WithEvents ttInfo As ToolTip
    Friend WithEvents scMain As SplitContainer
    Friend WithEvents dgIndex As DataGridViewX
    Friend WithEvents cIndex_Id As DataGridViewTextBoxColumn
    Friend WithEvents cIndex_Datum As DataGridViewTextBoxColumn
    Friend WithEvents cIndex_WS As DataGridViewTextBoxColumn
    Friend WithEvents tsIndex As ToolStrip
    Friend WithEvents tstxtIndex As ToolStripLabel
End Class
