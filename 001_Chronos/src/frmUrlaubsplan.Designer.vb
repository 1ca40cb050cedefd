<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUrlaubsplan
    Inherits ATFormEx

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUrlaubsplan))
        Me.cbUnit = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ttLabel = New System.Windows.Forms.ToolTip(Me.components)
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiOptionen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mickAbsenceLetter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickShowDeviations = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickShowVacationsOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdNeu = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsdpPeriod = New DRATEREX.DateRangeSelectorItem()
        Me.cmdKWBack = New System.Windows.Forms.ToolStripButton()
        Me.lblKW = New System.Windows.Forms.ToolStripLabel()
        Me.cmdKWForward = New System.Windows.Forms.ToolStripButton()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.splitterPrint = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.pUrlaubsplan = New System.Windows.Forms.Panel()
        Me.dgUrlaubsplan = New System.Windows.Forms.DataGridView()
        Me.lblFirmaFilter = New System.Windows.Forms.Label()
        Me.cbFirmaFilter = New System.Windows.Forms.ComboBox()
        Me.tlpHeader = New System.Windows.Forms.TableLayoutPanel()
        Me.cbSort = New System.Windows.Forms.ComboBox()
        Me.lblSort = New System.Windows.Forms.Label()
        Me.txtFuncFilter = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.radColorUser = New System.Windows.Forms.RadioButton()
        Me.radColorAbsence = New System.Windows.Forms.RadioButton()
        Me.tFuncFilter = New System.Windows.Forms.Timer(Me.components)
        Me.tsHeader.SuspendLayout
        Me.pUrlaubsplan.SuspendLayout
        CType(Me.dgUrlaubsplan,System.ComponentModel.ISupportInitialize).BeginInit
        Me.tlpHeader.SuspendLayout
        Me.SuspendLayout
        '
        'cbUnit
        '
        Me.cbUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUnit.FormattingEnabled = true
        Me.cbUnit.Items.AddRange(New Object() {"Tag", "Woche"})
        Me.cbUnit.Location = New System.Drawing.Point(60, 3)
        Me.cbUnit.Name = "cbUnit"
        Me.cbUnit.Size = New System.Drawing.Size(134, 22)
        Me.cbUnit.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 14)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Einheit"
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblUsername, Me.ToolStripSeparator2, Me.tsmiOptionen, Me.tscmdNeu, Me.ToolStripSeparator1, Me.tsdpPeriod, Me.cmdKWBack, Me.lblKW, Me.cmdKWForward, Me.tscmdRefresh, Me.splitterPrint, Me.tscmdPrint})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(1278, 39)
        Me.tsHeader.TabIndex = 88
        Me.tsHeader.Text = "ToolStrip1"
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(115, 36)
        Me.tslblUsername.Text = "Angelina Jolie"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'tsmiOptionen
        '
        Me.tsmiOptionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mickAbsenceLetter, Me.mickShowDeviations, Me.mickShowVacationsOnly})
        Me.tsmiOptionen.Image = My.Resources.ApoM_Icons.emblem_system
        Me.tsmiOptionen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmiOptionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiOptionen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiOptionen.Name = "tsmiOptionen"
        Me.tsmiOptionen.Size = New System.Drawing.Size(45, 36)
        Me.tsmiOptionen.Text = "&Optionen"
        Me.tsmiOptionen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'mickAbsenceLetter
        '
        Me.mickAbsenceLetter.CheckOnClick = true
        Me.mickAbsenceLetter.Name = "mickAbsenceLetter"
        Me.mickAbsenceLetter.Size = New System.Drawing.Size(270, 22)
        Me.mickAbsenceLetter.Text = "Abwesenheitskürzel"
        '
        'mickShowDeviations
        '
        Me.mickShowDeviations.Checked = true
        Me.mickShowDeviations.CheckOnClick = true
        Me.mickShowDeviations.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mickShowDeviations.Name = "mickShowDeviations"
        Me.mickShowDeviations.Size = New System.Drawing.Size(270, 22)
        Me.mickShowDeviations.Text = "Turnusabweichungen anzeigen"
        '
        'mickShowVacationsOnly
        '
        Me.mickShowVacationsOnly.CheckOnClick = true
        Me.mickShowVacationsOnly.Name = "mickShowVacationsOnly"
        Me.mickShowVacationsOnly.Size = New System.Drawing.Size(270, 22)
        Me.mickShowVacationsOnly.Text = "Nur Urlaube anzeigen"
        '
        'tscmdNeu
        '
        Me.tscmdNeu.Image = My.Resources.Resources.red_glossy_dot
        Me.tscmdNeu.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdNeu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdNeu.Name = "tscmdNeu"
        Me.tscmdNeu.Size = New System.Drawing.Size(146, 36)
        Me.tscmdNeu.Text = "&Neue Abwesenheit"
        Me.tscmdNeu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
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
        Me.tsdpPeriod.Text = "20.07.2015 - 20.07.2015"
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
        Me.lblKW.Font = New System.Drawing.Font("Verdana", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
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
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Size = New System.Drawing.Size(124, 36)
        Me.tscmdRefresh.Text = "&Aktualisieren"
        Me.tscmdRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'splitterPrint
        '
        Me.splitterPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.splitterPrint.Name = "splitterPrint"
        Me.splitterPrint.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdPrint
        '
        Me.tscmdPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrint.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Size = New System.Drawing.Size(94, 36)
        Me.tscmdPrint.Text = "&Drucken"
        Me.tscmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pUrlaubsplan
        '
        Me.pUrlaubsplan.AutoScroll = true
        Me.pUrlaubsplan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pUrlaubsplan.Controls.Add(Me.dgUrlaubsplan)
        Me.pUrlaubsplan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pUrlaubsplan.Location = New System.Drawing.Point(3, 121)
        Me.pUrlaubsplan.Margin = New System.Windows.Forms.Padding(0)
        Me.pUrlaubsplan.Name = "pUrlaubsplan"
        Me.pUrlaubsplan.Size = New System.Drawing.Size(1278, 450)
        Me.pUrlaubsplan.TabIndex = 89
        '
        'dgUrlaubsplan
        '
        Me.dgUrlaubsplan.AllowUserToAddRows = false
        Me.dgUrlaubsplan.AllowUserToDeleteRows = false
        Me.dgUrlaubsplan.AllowUserToResizeColumns = false
        Me.dgUrlaubsplan.AllowUserToResizeRows = false
        Me.dgUrlaubsplan.BackgroundColor = System.Drawing.Color.White
        Me.dgUrlaubsplan.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgUrlaubsplan.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgUrlaubsplan.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgUrlaubsplan.Location = New System.Drawing.Point(0, 37)
        Me.dgUrlaubsplan.Name = "dgUrlaubsplan"
        Me.dgUrlaubsplan.ReadOnly = true
        Me.dgUrlaubsplan.RowHeadersVisible = false
        Me.dgUrlaubsplan.ShowCellToolTips = false
        Me.dgUrlaubsplan.Size = New System.Drawing.Size(1636, 437)
        Me.dgUrlaubsplan.TabIndex = 3
        '
        'lblFirmaFilter
        '
        Me.lblFirmaFilter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFirmaFilter.AutoSize = true
        Me.lblFirmaFilter.Location = New System.Drawing.Point(682, 7)
        Me.lblFirmaFilter.Name = "lblFirmaFilter"
        Me.lblFirmaFilter.Size = New System.Drawing.Size(92, 14)
        Me.lblFirmaFilter.TabIndex = 93
        Me.lblFirmaFilter.Text = "Betrieb filtern"
        '
        'cbFirmaFilter
        '
        Me.cbFirmaFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFirmaFilter.FormattingEnabled = true
        Me.cbFirmaFilter.Items.AddRange(New Object() {"Tag", "Woche"})
        Me.cbFirmaFilter.Location = New System.Drawing.Point(780, 3)
        Me.cbFirmaFilter.Name = "cbFirmaFilter"
        Me.cbFirmaFilter.Size = New System.Drawing.Size(252, 22)
        Me.cbFirmaFilter.TabIndex = 92
        '
        'tlpHeader
        '
        Me.tlpHeader.AutoSize = true
        Me.tlpHeader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpHeader.ColumnCount = 9
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.tlpHeader.Controls.Add(Me.cbSort, 3, 0)
        Me.tlpHeader.Controls.Add(Me.lblSort, 2, 0)
        Me.tlpHeader.Controls.Add(Me.Label1, 0, 0)
        Me.tlpHeader.Controls.Add(Me.cbUnit, 1, 0)
        Me.tlpHeader.Controls.Add(Me.txtFuncFilter, 5, 0)
        Me.tlpHeader.Controls.Add(Me.cbFirmaFilter, 7, 0)
        Me.tlpHeader.Controls.Add(Me.lblFirmaFilter, 6, 0)
        Me.tlpHeader.Controls.Add(Me.Label2, 4, 0)
        Me.tlpHeader.Controls.Add(Me.Label3, 0, 1)
        Me.tlpHeader.Controls.Add(Me.radColorUser, 2, 1)
        Me.tlpHeader.Controls.Add(Me.radColorAbsence, 1, 1)
        Me.tlpHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpHeader.Location = New System.Drawing.Point(3, 69)
        Me.tlpHeader.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpHeader.Name = "tlpHeader"
        Me.tlpHeader.RowCount = 2
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.Size = New System.Drawing.Size(1278, 52)
        Me.tlpHeader.TabIndex = 94
        '
        'cbSort
        '
        Me.cbSort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSort.FormattingEnabled = true
        Me.cbSort.Location = New System.Drawing.Point(286, 3)
        Me.cbSort.Name = "cbSort"
        Me.cbSort.Size = New System.Drawing.Size(145, 22)
        Me.cbSort.TabIndex = 4
        '
        'lblSort
        '
        Me.lblSort.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSort.AutoSize = true
        Me.lblSort.Location = New System.Drawing.Point(207, 7)
        Me.lblSort.Name = "lblSort"
        Me.lblSort.Size = New System.Drawing.Size(73, 14)
        Me.lblSort.TabIndex = 4
        Me.lblSort.Text = "Sortierung"
        '
        'txtFuncFilter
        '
        Me.txtFuncFilter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtFuncFilter.Location = New System.Drawing.Point(544, 3)
        Me.txtFuncFilter.MaxLength = 255
        Me.txtFuncFilter.Name = "txtFuncFilter"
        Me.txtFuncFilter.Size = New System.Drawing.Size(132, 22)
        Me.txtFuncFilter.TabIndex = 95
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(437, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 14)
        Me.Label2.TabIndex = 94
        Me.Label2.Text = "Funktion filtern"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(3, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 14)
        Me.Label3.TabIndex = 97
        Me.Label3.Text = "Färben"
        '
        'radColorUser
        '
        Me.radColorUser.AutoSize = true
        Me.tlpHeader.SetColumnSpan(Me.radColorUser, 2)
        Me.radColorUser.Location = New System.Drawing.Point(207, 31)
        Me.radColorUser.Name = "radColorUser"
        Me.radColorUser.Size = New System.Drawing.Size(127, 18)
        Me.radColorUser.TabIndex = 96
        Me.radColorUser.Text = "nach Mitarbeiter"
        Me.radColorUser.UseVisualStyleBackColor = true
        '
        'radColorAbsence
        '
        Me.radColorAbsence.AutoSize = true
        Me.radColorAbsence.Checked = true
        Me.radColorAbsence.Location = New System.Drawing.Point(60, 31)
        Me.radColorAbsence.Name = "radColorAbsence"
        Me.radColorAbsence.Size = New System.Drawing.Size(141, 18)
        Me.radColorAbsence.TabIndex = 98
        Me.radColorAbsence.TabStop = true
        Me.radColorAbsence.Text = "nach Abwesenheit"
        Me.radColorAbsence.UseVisualStyleBackColor = true
        '
        'tFuncFilter
        '
        Me.tFuncFilter.Interval = 750
        '
        'frmUrlaubsplan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8!, 14!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1284, 574)
        Me.Controls.Add(Me.pUrlaubsplan)
        Me.Controls.Add(Me.tlpHeader)
        Me.Controls.Add(Me.tsHeader)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.MDI
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.office_calendar_red
        Me.MaximizeBox = true
        Me.MinimumSize = New System.Drawing.Size(1106, 464)
        Me.Name = "frmUrlaubsplan"
        Me.Text = "Urlaubsplan"
        Me.UnpinBox = true
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.tlpHeader, 0)
        Me.Controls.SetChildIndex(Me.pUrlaubsplan, 0)
        Me.tsHeader.ResumeLayout(false)
        Me.tsHeader.PerformLayout
        Me.pUrlaubsplan.ResumeLayout(false)
        CType(Me.dgUrlaubsplan,System.ComponentModel.ISupportInitialize).EndInit
        Me.tlpHeader.ResumeLayout(false)
        Me.tlpHeader.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents cbUnit As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ttLabel As System.Windows.Forms.ToolTip
    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdNeu As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslblUsername As System.Windows.Forms.ToolStripLabel
    Friend WithEvents pUrlaubsplan As System.Windows.Forms.Panel
    Friend WithEvents dgUrlaubsplan As System.Windows.Forms.DataGridView
    Friend WithEvents lblFirmaFilter As Label
    Friend WithEvents cbFirmaFilter As ComboBox
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsdpPeriod As DRATEREX.DateRangeSelectorItem
    Friend WithEvents cmdKWBack As ToolStripButton
    Friend WithEvents lblKW As ToolStripLabel
    Friend WithEvents cmdKWForward As ToolStripButton
    Friend WithEvents tlpHeader As TableLayoutPanel
    Friend WithEvents Label2 As Label
    Friend WithEvents txtFuncFilter As TextBox
    Friend WithEvents tFuncFilter As Timer
    Friend WithEvents tsmiOptionen As ToolStripDropDownButton
    Friend WithEvents mickAbsenceLetter As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents cbSort As ComboBox
    Friend WithEvents lblSort As Label
    Friend WithEvents tscmdPrint As ToolStripButton
    Friend WithEvents splitterPrint As ToolStripSeparator
    Friend WithEvents mickShowDeviations As ToolStripMenuItem
    Friend WithEvents mickShowVacationsOnly As ToolStripMenuItem
    Friend WithEvents Label3 As Label
    Friend WithEvents radColorUser As RadioButton
    Friend WithEvents radColorAbsence As RadioButton
End Class
