<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class TurnusDetails
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    Friend WithEvents dgTurnusdetails As DataGridViewX
    Friend WithEvents cbTaetigkeit As System.Windows.Forms.ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TurnusDetails))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.cmDG = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.miDayCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDayPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.miDayDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.miWeekCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.miWeekPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.miWeekDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.miWeekSwitch = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbTaetigkeit = New System.Windows.Forms.ComboBox()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tslblWeeknumber = New System.Windows.Forms.ToolStripLabel()
        Me.tssWorkweeknumber = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblWorkweeknumber = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdTesting = New System.Windows.Forms.ToolStripButton()
        Me.tstxtWeekDays = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiAktion = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmiWeekCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiWeekPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiClearWeek = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiWeekSwitch = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdAddCol = New System.Windows.Forms.ToolStripButton()
        Me.tscmdDelCol = New System.Windows.Forms.ToolStripButton()
        Me.tstxtWorkweeknumber = New System.Windows.Forms.ToolStripTextBox()
        Me.dgTurnusdetails = New Chronos.DataGridViewX()
        Me.cID_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDayFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSumWorkingTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSumLZ50 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSumLZ75 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSumLZ100 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cWorkingTime_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLZ50_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLZ75_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLZ100_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBegin_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEnd_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cJob_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cJobFull_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmDG.SuspendLayout()
        Me.tsHeader.SuspendLayout()
        CType(Me.dgTurnusdetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmDG
        '
        Me.cmDG.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmDG.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miDayCopy, Me.miDayPaste, Me.miDayDel, Me.ToolStripMenuItem2, Me.miWeekCopy, Me.miWeekPaste, Me.miWeekDel, Me.miWeekSwitch})
        Me.cmDG.Name = "cmDG"
        Me.cmDG.Size = New System.Drawing.Size(214, 164)
        '
        'miDayCopy
        '
        Me.miDayCopy.Image = CType(resources.GetObject("miDayCopy.Image"), System.Drawing.Image)
        Me.miDayCopy.Name = "miDayCopy"
        Me.miDayCopy.Size = New System.Drawing.Size(213, 22)
        Me.miDayCopy.Text = "Tag kopieren"
        '
        'miDayPaste
        '
        Me.miDayPaste.Enabled = False
        Me.miDayPaste.Image = CType(resources.GetObject("miDayPaste.Image"), System.Drawing.Image)
        Me.miDayPaste.Name = "miDayPaste"
        Me.miDayPaste.Size = New System.Drawing.Size(213, 22)
        Me.miDayPaste.Text = "Tag einfügen"
        '
        'miDayDel
        '
        Me.miDayDel.Image = CType(resources.GetObject("miDayDel.Image"), System.Drawing.Image)
        Me.miDayDel.Name = "miDayDel"
        Me.miDayDel.Size = New System.Drawing.Size(213, 22)
        Me.miDayDel.Text = "Tag leeren"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(210, 6)
        '
        'miWeekCopy
        '
        Me.miWeekCopy.Image = CType(resources.GetObject("miWeekCopy.Image"), System.Drawing.Image)
        Me.miWeekCopy.Name = "miWeekCopy"
        Me.miWeekCopy.Size = New System.Drawing.Size(213, 22)
        Me.miWeekCopy.Text = "Woche kopieren"
        '
        'miWeekPaste
        '
        Me.miWeekPaste.Enabled = False
        Me.miWeekPaste.Image = CType(resources.GetObject("miWeekPaste.Image"), System.Drawing.Image)
        Me.miWeekPaste.Name = "miWeekPaste"
        Me.miWeekPaste.Size = New System.Drawing.Size(213, 22)
        Me.miWeekPaste.Text = "Woche einfügen"
        '
        'miWeekDel
        '
        Me.miWeekDel.Image = CType(resources.GetObject("miWeekDel.Image"), System.Drawing.Image)
        Me.miWeekDel.Name = "miWeekDel"
        Me.miWeekDel.Size = New System.Drawing.Size(213, 22)
        Me.miWeekDel.Text = "Woche leeren"
        '
        'miWeekSwitch
        '
        Me.miWeekSwitch.Image = Global.Chronos.My.Resources.ApoM_Icons.view_switch
        Me.miWeekSwitch.Name = "miWeekSwitch"
        Me.miWeekSwitch.Size = New System.Drawing.Size(213, 22)
        Me.miWeekSwitch.Text = "Woche tauschen mit..."
        '
        'cbTaetigkeit
        '
        Me.cbTaetigkeit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTaetigkeit.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTaetigkeit.FormattingEnabled = True
        Me.cbTaetigkeit.Location = New System.Drawing.Point(395, 58)
        Me.cbTaetigkeit.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbTaetigkeit.Name = "cbTaetigkeit"
        Me.cbTaetigkeit.Size = New System.Drawing.Size(33, 22)
        Me.cbTaetigkeit.TabIndex = 27
        Me.cbTaetigkeit.Visible = False
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblWeeknumber, Me.tssWorkweeknumber, Me.tslblWorkweeknumber, Me.tscmdTesting, Me.tstxtWeekDays, Me.ToolStripLabel1, Me.ToolStripSeparator1, Me.tsmiAktion, Me.tscmdAddCol, Me.tscmdDelCol, Me.tstxtWorkweeknumber})
        Me.tsHeader.Location = New System.Drawing.Point(0, 0)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(796, 25)
        Me.tsHeader.TabIndex = 28
        '
        'tslblWeeknumber
        '
        Me.tslblWeeknumber.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblWeeknumber.Name = "tslblWeeknumber"
        Me.tslblWeeknumber.Size = New System.Drawing.Size(95, 22)
        Me.tslblWeeknumber.Text = "Weeknumber"
        '
        'tssWorkweeknumber
        '
        Me.tssWorkweeknumber.Name = "tssWorkweeknumber"
        Me.tssWorkweeknumber.Size = New System.Drawing.Size(6, 25)
        Me.tssWorkweeknumber.Visible = False
        '
        'tslblWorkweeknumber
        '
        Me.tslblWorkweeknumber.Name = "tslblWorkweeknumber"
        Me.tslblWorkweeknumber.Size = New System.Drawing.Size(86, 22)
        Me.tslblWorkweeknumber.Text = "Reihenfolge:"
        Me.tslblWorkweeknumber.Visible = False
        '
        'tscmdTesting
        '
        Me.tscmdTesting.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdTesting.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdTesting.Image = Global.Chronos.My.Resources.ApoM_Icons.applications_system
        Me.tscmdTesting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdTesting.Name = "tscmdTesting"
        Me.tscmdTesting.Size = New System.Drawing.Size(23, 22)
        Me.tscmdTesting.Text = "Unsichtbare Columns ein-/ausblenden"
        Me.tscmdTesting.Visible = False
        '
        'tstxtWeekDays
        '
        Me.tstxtWeekDays.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tstxtWeekDays.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tstxtWeekDays.MaxLength = 10
        Me.tstxtWeekDays.Name = "tstxtWeekDays"
        Me.tstxtWeekDays.ReadOnly = True
        Me.tstxtWeekDays.Size = New System.Drawing.Size(60, 25)
        Me.tstxtWeekDays.Text = "0"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(73, 22)
        Me.ToolStripLabel1.Text = "Wochenst."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsmiAktion
        '
        Me.tsmiAktion.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsmiAktion.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiWeekCopy, Me.tsmiWeekPaste, Me.tsmiClearWeek, Me.tsmiWeekSwitch})
        Me.tsmiAktion.Image = Global.Chronos.My.Resources.ApoM_Icons.preferences_system
        Me.tsmiAktion.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiAktion.Name = "tsmiAktion"
        Me.tsmiAktion.Size = New System.Drawing.Size(75, 22)
        Me.tsmiAktion.Text = "Aktion"
        '
        'tsmiWeekCopy
        '
        Me.tsmiWeekCopy.Image = Global.Chronos.My.Resources.ApoM_Icons.edit_copy
        Me.tsmiWeekCopy.Name = "tsmiWeekCopy"
        Me.tsmiWeekCopy.Size = New System.Drawing.Size(213, 22)
        Me.tsmiWeekCopy.Text = "Woche kopieren"
        '
        'tsmiWeekPaste
        '
        Me.tsmiWeekPaste.Enabled = False
        Me.tsmiWeekPaste.Image = Global.Chronos.My.Resources.ApoM_Icons.edit_paste
        Me.tsmiWeekPaste.Name = "tsmiWeekPaste"
        Me.tsmiWeekPaste.Size = New System.Drawing.Size(213, 22)
        Me.tsmiWeekPaste.Text = "Woche einfügen"
        '
        'tsmiClearWeek
        '
        Me.tsmiClearWeek.Image = Global.Chronos.My.Resources.ApoM_Icons.edit_delete
        Me.tsmiClearWeek.Name = "tsmiClearWeek"
        Me.tsmiClearWeek.Size = New System.Drawing.Size(213, 22)
        Me.tsmiClearWeek.Text = "Woche leeren"
        '
        'tsmiWeekSwitch
        '
        Me.tsmiWeekSwitch.Image = Global.Chronos.My.Resources.ApoM_Icons.view_switch
        Me.tsmiWeekSwitch.Name = "tsmiWeekSwitch"
        Me.tsmiWeekSwitch.Size = New System.Drawing.Size(213, 22)
        Me.tsmiWeekSwitch.Text = "Woche tauschen mit..."
        '
        'tscmdAddCol
        '
        Me.tscmdAddCol.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdAddCol.Enabled = False
        Me.tscmdAddCol.Image = Global.Chronos.My.Resources.ApoM_Icons.list_add
        Me.tscmdAddCol.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdAddCol.Name = "tscmdAddCol"
        Me.tscmdAddCol.Size = New System.Drawing.Size(75, 22)
        Me.tscmdAddCol.Text = "Spalten"
        Me.tscmdAddCol.ToolTipText = "Spalten hinzufügen"
        '
        'tscmdDelCol
        '
        Me.tscmdDelCol.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdDelCol.Enabled = False
        Me.tscmdDelCol.Image = Global.Chronos.My.Resources.ApoM_Icons.list_remove_red
        Me.tscmdDelCol.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDelCol.Name = "tscmdDelCol"
        Me.tscmdDelCol.Size = New System.Drawing.Size(75, 22)
        Me.tscmdDelCol.Text = "Spalten"
        Me.tscmdDelCol.ToolTipText = "Spalten entfernen"
        '
        'tstxtWorkweeknumber
        '
        Me.tstxtWorkweeknumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tstxtWorkweeknumber.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tstxtWorkweeknumber.MaxLength = 2
        Me.tstxtWorkweeknumber.Name = "tstxtWorkweeknumber"
        Me.tstxtWorkweeknumber.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.tstxtWorkweeknumber.Size = New System.Drawing.Size(30, 25)
        Me.tstxtWorkweeknumber.Visible = False
        '
        'dgTurnusdetails
        '
        Me.dgTurnusdetails.AllowUserToAddRows = False
        Me.dgTurnusdetails.AllowUserToDeleteRows = False
        Me.dgTurnusdetails.AllowUserToResizeRows = False
        Me.dgTurnusdetails.BackgroundColor = System.Drawing.Color.White
        Me.dgTurnusdetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgTurnusdetails.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgTurnusdetails.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID_1, Me.cDay, Me.cDayFull, Me.cSumWorkingTime, Me.cSumLZ50, Me.cSumLZ75, Me.cSumLZ100, Me.cWorkingTime_1, Me.cLZ50_1, Me.cLZ75_1, Me.cLZ100_1, Me.cBegin_1, Me.cEnd_1, Me.cJob_1, Me.cJobFull_1})
        Me.dgTurnusdetails.ContextMenuStrip = Me.cmDG
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgTurnusdetails.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgTurnusdetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTurnusdetails.HighlightColor = System.Drawing.Color.Empty
        Me.dgTurnusdetails.HighlightIgnoreCols = Nothing
        Me.dgTurnusdetails.HighlightMode = Chronos.DataGridViewX.HighlightModes.FullRow
        Me.dgTurnusdetails.HighlightOnMouseOver = True
        Me.dgTurnusdetails.Location = New System.Drawing.Point(0, 25)
        Me.dgTurnusdetails.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.dgTurnusdetails.MultiSelect = False
        Me.dgTurnusdetails.Name = "dgTurnusdetails"
        Me.dgTurnusdetails.ReadOnly = True
        Me.dgTurnusdetails.RowHeadersVisible = False
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.dgTurnusdetails.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgTurnusdetails.ShowCellToolTips = False
        Me.dgTurnusdetails.Size = New System.Drawing.Size(796, 197)
        Me.dgTurnusdetails.TabIndex = 22
        '
        'cID_1
        '
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle2.NullValue = "0"
        Me.cID_1.DefaultCellStyle = DataGridViewCellStyle2
        Me.cID_1.Frozen = True
        Me.cID_1.HeaderText = "[H]ID"
        Me.cID_1.Name = "cID_1"
        Me.cID_1.ReadOnly = True
        Me.cID_1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cID_1.Visible = False
        '
        'cDay
        '
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle3.NullValue = "0"
        Me.cDay.DefaultCellStyle = DataGridViewCellStyle3
        Me.cDay.Frozen = True
        Me.cDay.HeaderText = "[H]Tag"
        Me.cDay.Name = "cDay"
        Me.cDay.ReadOnly = True
        Me.cDay.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cDay.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDay.Visible = False
        '
        'cDayFull
        '
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.cDayFull.DefaultCellStyle = DataGridViewCellStyle4
        Me.cDayFull.Frozen = True
        Me.cDayFull.HeaderText = "Wochentag"
        Me.cDayFull.Name = "cDayFull"
        Me.cDayFull.ReadOnly = True
        Me.cDayFull.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cSumWorkingTime
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle5.Format = "F2"
        DataGridViewCellStyle5.NullValue = "0"
        Me.cSumWorkingTime.DefaultCellStyle = DataGridViewCellStyle5
        Me.cSumWorkingTime.Frozen = True
        Me.cSumWorkingTime.HeaderText = "SZ"
        Me.cSumWorkingTime.Name = "cSumWorkingTime"
        Me.cSumWorkingTime.ReadOnly = True
        Me.cSumWorkingTime.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cSumLZ50
        '
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle6.Format = "F2"
        Me.cSumLZ50.DefaultCellStyle = DataGridViewCellStyle6
        Me.cSumLZ50.Frozen = True
        Me.cSumLZ50.HeaderText = "LZ50"
        Me.cSumLZ50.Name = "cSumLZ50"
        Me.cSumLZ50.ReadOnly = True
        Me.cSumLZ50.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cSumLZ50.Visible = False
        '
        'cSumLZ75
        '
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle8.Format = "F2"
        Me.cSumLZ75.DefaultCellStyle = DataGridViewCellStyle8
        Me.cSumLZ75.Frozen = True
        Me.cSumLZ75.HeaderText = "LZ75"
        Me.cSumLZ75.Name = "cSumLZ75"
        Me.cSumLZ75.ReadOnly = True
        Me.cSumLZ75.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cSumLZ75.Visible = False
        '
        'cSumLZ100
        '
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle9.Format = "F2"
        Me.cSumLZ100.DefaultCellStyle = DataGridViewCellStyle9
        Me.cSumLZ100.Frozen = True
        Me.cSumLZ100.HeaderText = "LZ100"
        Me.cSumLZ100.Name = "cSumLZ100"
        Me.cSumLZ100.ReadOnly = True
        Me.cSumLZ100.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cSumLZ100.Visible = False
        '
        'cWorkingTime_1
        '
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle10.NullValue = "0"
        DataGridViewCellStyle10.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.cWorkingTime_1.DefaultCellStyle = DataGridViewCellStyle10
        Me.cWorkingTime_1.HeaderText = "[H]SZ"
        Me.cWorkingTime_1.Name = "cWorkingTime_1"
        Me.cWorkingTime_1.ReadOnly = True
        Me.cWorkingTime_1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cWorkingTime_1.Visible = False
        '
        'cLZ50_1
        '
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle11.NullValue = "0"
        Me.cLZ50_1.DefaultCellStyle = DataGridViewCellStyle11
        Me.cLZ50_1.HeaderText = "[H]LZ50"
        Me.cLZ50_1.Name = "cLZ50_1"
        Me.cLZ50_1.ReadOnly = True
        Me.cLZ50_1.Visible = False
        '
        'cLZ75_1
        '
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle12.NullValue = "0"
        Me.cLZ75_1.DefaultCellStyle = DataGridViewCellStyle12
        Me.cLZ75_1.HeaderText = "[H]LZ75"
        Me.cLZ75_1.Name = "cLZ75_1"
        Me.cLZ75_1.ReadOnly = True
        Me.cLZ75_1.Visible = False
        '
        'cLZ100_1
        '
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle13.NullValue = "0"
        Me.cLZ100_1.DefaultCellStyle = DataGridViewCellStyle13
        Me.cLZ100_1.HeaderText = "[H]LZ100"
        Me.cLZ100_1.Name = "cLZ100_1"
        Me.cLZ100_1.ReadOnly = True
        Me.cLZ100_1.Visible = False
        '
        'cBegin_1
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle14.Format = "hh\:mm"
        Me.cBegin_1.DefaultCellStyle = DataGridViewCellStyle14
        Me.cBegin_1.HeaderText = "Beginn"
        Me.cBegin_1.MaxInputLength = 5
        Me.cBegin_1.MinimumWidth = 70
        Me.cBegin_1.Name = "cBegin_1"
        Me.cBegin_1.ReadOnly = True
        Me.cBegin_1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cEnd_1
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle15.Format = "hh:mm:ss"
        Me.cEnd_1.DefaultCellStyle = DataGridViewCellStyle15
        Me.cEnd_1.HeaderText = "Ende"
        Me.cEnd_1.MaxInputLength = 5
        Me.cEnd_1.MinimumWidth = 70
        Me.cEnd_1.Name = "cEnd_1"
        Me.cEnd_1.ReadOnly = True
        Me.cEnd_1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cJob_1
        '
        DataGridViewCellStyle16.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle16.NullValue = "0"
        Me.cJob_1.DefaultCellStyle = DataGridViewCellStyle16
        Me.cJob_1.HeaderText = "[H]Tätigkeit"
        Me.cJob_1.Name = "cJob_1"
        Me.cJob_1.ReadOnly = True
        Me.cJob_1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cJob_1.Visible = False
        '
        'cJobFull_1
        '
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.White
        Me.cJobFull_1.DefaultCellStyle = DataGridViewCellStyle17
        Me.cJobFull_1.HeaderText = "Tätigkeit"
        Me.cJobFull_1.Name = "cJobFull_1"
        Me.cJobFull_1.ReadOnly = True
        Me.cJobFull_1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'TurnusDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbTaetigkeit)
        Me.Controls.Add(Me.dgTurnusdetails)
        Me.Controls.Add(Me.tsHeader)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "TurnusDetails"
        Me.Size = New System.Drawing.Size(796, 222)
        Me.cmDG.ResumeLayout(False)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        CType(Me.dgTurnusdetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblWeeknumber As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscmdDelCol As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdAddCol As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdTesting As System.Windows.Forms.ToolStripButton
    Friend WithEvents tstxtWeekDays As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmDG As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents miWeekCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miWeekPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miWeekDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tssWorkweeknumber As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblWorkweeknumber As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tstxtWorkweeknumber As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents miDayCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miDayPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miDayDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiAktion As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsmiClearWeek As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiWeekSwitch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiWeekCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiWeekPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miWeekSwitch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cID_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDay As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDayFull As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cSumWorkingTime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cSumLZ50 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cSumLZ75 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cSumLZ100 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cWorkingTime_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cLZ50_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cLZ75_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cLZ100_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cBegin_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cEnd_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cJob_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cJobFull_1 As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
