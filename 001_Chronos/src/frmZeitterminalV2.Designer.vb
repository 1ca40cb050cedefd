<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZeitterminalV2
    Inherits ATFormEx

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmZeitterminalV2))
        Me.tTime = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tsZeitterminal = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdEditDay = New System.Windows.Forms.ToolStripButton()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.tsmiOptionen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mickAutostart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickKW = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickDay = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblHeaderHinweis = New System.Windows.Forms.Label()
        Me.lblHeadertext = New System.Windows.Forms.Label()
        Me.lblHeaderColor = New System.Windows.Forms.Label()
        Me.scMain = New System.Windows.Forms.SplitContainer()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.mvPosteingang = New Chronos.Mailview()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tsMail = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mickAutoMailReadOnOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdMailDel = New System.Windows.Forms.ToolStripButton()
        Me.tscmdMailArch = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdMailNew = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tslblMailCount = New System.Windows.Forms.ToolStripLabel()
        Me.pZuBuchendeZeiten = New System.Windows.Forms.Panel()
        Me.dgTerminal = New Chronos.DataGridViewX()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdAcceptDays = New System.Windows.Forms.ToolStripButton()
        Me.pZeitErfassen = New System.Windows.Forms.Panel()
        Me.EchtzeitErfassung1 = New Chronos.EchtzeitErfassung()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.cKW = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cZeiten = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cNachtdienst = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cOK = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.cEdit = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.cDel = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Panel1.SuspendLayout()
        Me.tsZeitterminal.SuspendLayout()
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scMain.Panel1.SuspendLayout()
        Me.scMain.Panel2.SuspendLayout()
        Me.scMain.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tsMail.SuspendLayout()
        Me.pZuBuchendeZeiten.SuspendLayout()
        CType(Me.dgTerminal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        Me.pZeitErfassen.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tTime
        '
        Me.tTime.Enabled = True
        Me.tTime.Interval = 1000
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.tsZeitterminal)
        Me.Panel1.Controls.Add(Me.lblHeaderHinweis)
        Me.Panel1.Controls.Add(Me.lblHeadertext)
        Me.Panel1.Controls.Add(Me.lblHeaderColor)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(646, 127)
        Me.Panel1.TabIndex = 72
        '
        'tsZeitterminal
        '
        Me.tsZeitterminal.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsZeitterminal.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsZeitterminal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.ToolStripSeparator2, Me.tscmdEditDay, Me.tslblUsername, Me.tsmiOptionen})
        Me.tsZeitterminal.Location = New System.Drawing.Point(0, 0)
        Me.tsZeitterminal.Name = "tsZeitterminal"
        Me.tsZeitterminal.Size = New System.Drawing.Size(646, 39)
        Me.tsZeitterminal.TabIndex = 73
        Me.tsZeitterminal.Text = "ToolStrip1"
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdEditDay
        '
        Me.tscmdEditDay.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdEditDay.Image = My.Resources.ApoM_Icons.appointment_new
        Me.tscmdEditDay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdEditDay.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdEditDay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdEditDay.Name = "tscmdEditDay"
        Me.tscmdEditDay.Size = New System.Drawing.Size(148, 36)
        Me.tscmdEditDay.Text = "&Heute verwalten"
        Me.tscmdEditDay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(130, 36)
        Me.tslblUsername.Text = "Michael Jackson"
        Me.tslblUsername.ToolTipText = "ma"
        '
        'tsmiOptionen
        '
        Me.tsmiOptionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mickAutostart, Me.mickKW, Me.mickDay})
        Me.tsmiOptionen.Image = My.Resources.ApoM_Icons.emblem_system
        Me.tsmiOptionen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmiOptionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiOptionen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiOptionen.Name = "tsmiOptionen"
        Me.tsmiOptionen.Size = New System.Drawing.Size(45, 36)
        Me.tsmiOptionen.Text = "&Optionen"
        Me.tsmiOptionen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'mickAutostart
        '
        Me.mickAutostart.Checked = True
        Me.mickAutostart.CheckOnClick = True
        Me.mickAutostart.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mickAutostart.Name = "mickAutostart"
        Me.mickAutostart.Size = New System.Drawing.Size(295, 22)
        Me.mickAutostart.Text = "&Automatisch beim Anmelden öffnen"
        '
        'mickKW
        '
        Me.mickKW.CheckOnClick = True
        Me.mickKW.Name = "mickKW"
        Me.mickKW.Size = New System.Drawing.Size(295, 22)
        Me.mickKW.Text = "Spalte '&KW' anzeigen"
        '
        'mickDay
        '
        Me.mickDay.CheckOnClick = True
        Me.mickDay.Name = "mickDay"
        Me.mickDay.Size = New System.Drawing.Size(295, 22)
        Me.mickDay.Text = "Spalte '&Tag' anzeigen"
        '
        'lblHeaderHinweis
        '
        Me.lblHeaderHinweis.AutoSize = True
        Me.lblHeaderHinweis.Font = New System.Drawing.Font("Verdana", 10.0!)
        Me.lblHeaderHinweis.Location = New System.Drawing.Point(13, 83)
        Me.lblHeaderHinweis.Name = "lblHeaderHinweis"
        Me.lblHeaderHinweis.Size = New System.Drawing.Size(141, 17)
        Me.lblHeaderHinweis.TabIndex = 72
        Me.lblHeaderHinweis.Text = "Turnustagesdetails"
        '
        'lblHeadertext
        '
        Me.lblHeadertext.AutoSize = True
        Me.lblHeadertext.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeadertext.Location = New System.Drawing.Point(12, 45)
        Me.lblHeadertext.Name = "lblHeadertext"
        Me.lblHeadertext.Size = New System.Drawing.Size(155, 25)
        Me.lblHeadertext.TabIndex = 69
        Me.lblHeadertext.Text = "Offene Zeiten"
        '
        'lblHeaderColor
        '
        Me.lblHeaderColor.BackColor = System.Drawing.Color.White
        Me.lblHeaderColor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeaderColor.Location = New System.Drawing.Point(0, 0)
        Me.lblHeaderColor.Name = "lblHeaderColor"
        Me.lblHeaderColor.Size = New System.Drawing.Size(646, 127)
        Me.lblHeaderColor.TabIndex = 70
        '
        'scMain
        '
        Me.scMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scMain.Location = New System.Drawing.Point(3, 157)
        Me.scMain.Name = "scMain"
        Me.scMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scMain.Panel1
        '
        Me.scMain.Panel1.Controls.Add(Me.Panel3)
        Me.scMain.Panel1.Controls.Add(Me.Panel2)
        '
        'scMain.Panel2
        '
        Me.scMain.Panel2.Controls.Add(Me.pZuBuchendeZeiten)
        Me.scMain.Panel2.Controls.Add(Me.pZeitErfassen)
        Me.scMain.Size = New System.Drawing.Size(646, 404)
        Me.scMain.SplitterDistance = 163
        Me.scMain.TabIndex = 73
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.mvPosteingang)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 24)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(646, 139)
        Me.Panel3.TabIndex = 75
        '
        'mvPosteingang
        '
        Me.mvPosteingang.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mvPosteingang.Location = New System.Drawing.Point(0, 0)
        Me.mvPosteingang.MailBoxType = Chronos.Mails.MailBoxTypes.Inbox
        Me.mvPosteingang.MailType = Chronos.Mails.MailTypes.Undeleted
        Me.mvPosteingang.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.mvPosteingang.Name = "mvPosteingang"
        Me.mvPosteingang.SearchbarVisible = False
        Me.mvPosteingang.ShowFolders = False
        Me.mvPosteingang.ShowStatusStrip = False
        Me.mvPosteingang.Size = New System.Drawing.Size(646, 139)
        Me.mvPosteingang.TabIndex = 73
        Me.mvPosteingang.UserId = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.tsMail)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(646, 24)
        Me.Panel2.TabIndex = 74
        '
        'tsMail
        '
        Me.tsMail.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsMail.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMail.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton1, Me.tscmdMailDel, Me.tscmdMailArch, Me.ToolStripSeparator1, Me.tscmdMailNew, Me.ToolStripSeparator3, Me.ToolStripLabel1, Me.tslblMailCount})
        Me.tsMail.Location = New System.Drawing.Point(0, 0)
        Me.tsMail.Name = "tsMail"
        Me.tsMail.Size = New System.Drawing.Size(646, 25)
        Me.tsMail.TabIndex = 80
        Me.tsMail.Text = "ToolStrip1"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mickAutoMailReadOnOpen})
        Me.ToolStripDropDownButton1.Image = My.Resources.ApoM_Icons.emblem_system
        Me.ToolStripDropDownButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripDropDownButton1.Text = "&Optionen"
        Me.ToolStripDropDownButton1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'mickAutoMailReadOnOpen
        '
        Me.mickAutoMailReadOnOpen.Checked = True
        Me.mickAutoMailReadOnOpen.CheckOnClick = True
        Me.mickAutoMailReadOnOpen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mickAutoMailReadOnOpen.Name = "mickAutoMailReadOnOpen"
        Me.mickAutoMailReadOnOpen.Size = New System.Drawing.Size(476, 22)
        Me.mickAutoMailReadOnOpen.Text = "Ungelesene Mails beim Öffnen automatisch auf 'gelesen' setzen"
        '
        'tscmdMailDel
        '
        Me.tscmdMailDel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdMailDel.Image = My.Resources.ApoM_Icons.edit_delete
        Me.tscmdMailDel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdMailDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdMailDel.Name = "tscmdMailDel"
        Me.tscmdMailDel.Size = New System.Drawing.Size(79, 22)
        Me.tscmdMailDel.Text = "Löschen"
        Me.tscmdMailDel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdMailArch
        '
        Me.tscmdMailArch.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdMailArch.Image = My.Resources.ApoM_Icons.document_open
        Me.tscmdMailArch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdMailArch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdMailArch.Name = "tscmdMailArch"
        Me.tscmdMailArch.Size = New System.Drawing.Size(96, 22)
        Me.tscmdMailArch.Text = "Archivieren"
        Me.tscmdMailArch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tscmdMailNew
        '
        Me.tscmdMailNew.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdMailNew.Image = My.Resources.ApoM_Icons.internet_mail
        Me.tscmdMailNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdMailNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdMailNew.Name = "tscmdMailNew"
        Me.tscmdMailNew.Size = New System.Drawing.Size(88, 22)
        Me.tscmdMailNew.Text = "&Neue Mail"
        Me.tscmdMailNew.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(88, 22)
        Me.ToolStripLabel1.Text = "Posteingang"
        '
        'tslblMailCount
        '
        Me.tslblMailCount.Name = "tslblMailCount"
        Me.tslblMailCount.Size = New System.Drawing.Size(69, 22)
        Me.tslblMailCount.Text = "MailCount"
        '
        'pZuBuchendeZeiten
        '
        Me.pZuBuchendeZeiten.Controls.Add(Me.dgTerminal)
        Me.pZuBuchendeZeiten.Controls.Add(Me.ToolStrip2)
        Me.pZuBuchendeZeiten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pZuBuchendeZeiten.Location = New System.Drawing.Point(0, 0)
        Me.pZuBuchendeZeiten.Name = "pZuBuchendeZeiten"
        Me.pZuBuchendeZeiten.Size = New System.Drawing.Size(646, 237)
        Me.pZuBuchendeZeiten.TabIndex = 76
        '
        'dgTerminal
        '
        Me.dgTerminal.AllowUserToAddRows = False
        Me.dgTerminal.AllowUserToDeleteRows = False
        Me.dgTerminal.AllowUserToResizeRows = False
        Me.dgTerminal.BackgroundColor = System.Drawing.Color.White
        Me.dgTerminal.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgTerminal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgTerminal.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cKW, Me.cDay, Me.cDatum, Me.cZeiten, Me.cNachtdienst, Me.cOK, Me.cEdit, Me.cDel})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgTerminal.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgTerminal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTerminal.HighlightColor = System.Drawing.Color.Empty
        Me.dgTerminal.HighlightIgnoreCols = Nothing
        Me.dgTerminal.HighlightMode = Chronos.DataGridViewX.HighlightModes.FullRow
        Me.dgTerminal.HighlightOnMouseOver = True
        Me.dgTerminal.Location = New System.Drawing.Point(0, 25)
        Me.dgTerminal.Margin = New System.Windows.Forms.Padding(0)
        Me.dgTerminal.MultiSelect = False
        Me.dgTerminal.Name = "dgTerminal"
        Me.dgTerminal.ReadOnly = True
        Me.dgTerminal.RowHeadersVisible = False
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        Me.dgTerminal.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgTerminal.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTerminal.Size = New System.Drawing.Size(646, 212)
        Me.dgTerminal.TabIndex = 1
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.tscmdAcceptDays})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(646, 25)
        Me.ToolStrip2.TabIndex = 82
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(135, 22)
        Me.ToolStripLabel2.Text = "Zu buchende Zeiten"
        '
        'tscmdAcceptDays
        '
        Me.tscmdAcceptDays.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdAcceptDays.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.tscmdAcceptDays.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdAcceptDays.Name = "tscmdAcceptDays"
        Me.tscmdAcceptDays.Size = New System.Drawing.Size(185, 22)
        Me.tscmdAcceptDays.Text = "Mehrere Tage bestätigen"
        '
        'pZeitErfassen
        '
        Me.pZeitErfassen.Controls.Add(Me.EchtzeitErfassung1)
        Me.pZeitErfassen.Controls.Add(Me.ToolStrip1)
        Me.pZeitErfassen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pZeitErfassen.Location = New System.Drawing.Point(0, 0)
        Me.pZeitErfassen.Name = "pZeitErfassen"
        Me.pZeitErfassen.Size = New System.Drawing.Size(646, 237)
        Me.pZeitErfassen.TabIndex = 75
        '
        'EchtzeitErfassung1
        '
        Me.EchtzeitErfassung1._FirmaID = 0
        Me.EchtzeitErfassung1._UID = 0
        Me.EchtzeitErfassung1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EchtzeitErfassung1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EchtzeitErfassung1.ForeColor = System.Drawing.Color.Black
        Me.EchtzeitErfassung1.Location = New System.Drawing.Point(0, 25)
        Me.EchtzeitErfassung1.Margin = New System.Windows.Forms.Padding(0)
        Me.EchtzeitErfassung1.Name = "EchtzeitErfassung1"
        Me.EchtzeitErfassung1.Size = New System.Drawing.Size(646, 212)
        Me.EchtzeitErfassung1.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel3})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(646, 25)
        Me.ToolStrip1.TabIndex = 81
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(93, 22)
        Me.ToolStripLabel3.Text = "Zeit erfassen"
        '
        'cKW
        '
        Me.cKW.HeaderText = "KW"
        Me.cKW.MinimumWidth = 32
        Me.cKW.Name = "cKW"
        Me.cKW.ReadOnly = True
        Me.cKW.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cKW.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cKW.Visible = False
        Me.cKW.Width = 32
        '
        'cDay
        '
        Me.cDay.HeaderText = "Tag"
        Me.cDay.MinimumWidth = 30
        Me.cDay.Name = "cDay"
        Me.cDay.ReadOnly = True
        Me.cDay.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cDay.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDay.Visible = False
        Me.cDay.Width = 30
        '
        'cDatum
        '
        Me.cDatum.DataPropertyName = "Datum"
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.cDatum.DefaultCellStyle = DataGridViewCellStyle3
        Me.cDatum.HeaderText = "Datum"
        Me.cDatum.MinimumWidth = 80
        Me.cDatum.Name = "cDatum"
        Me.cDatum.ReadOnly = True
        Me.cDatum.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cDatum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDatum.Width = 80
        '
        'cZeiten
        '
        Me.cZeiten.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cZeiten.DataPropertyName = "Zeiten"
        Me.cZeiten.HeaderText = "Zeiten"
        Me.cZeiten.Name = "cZeiten"
        Me.cZeiten.ReadOnly = True
        Me.cZeiten.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cZeiten.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cNachtdienst
        '
        Me.cNachtdienst.HeaderText = ""
        Me.cNachtdienst.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.cNachtdienst.Name = "cNachtdienst"
        Me.cNachtdienst.ReadOnly = True
        Me.cNachtdienst.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cNachtdienst.ToolTipText = "Nachtdienst"
        Me.cNachtdienst.Width = 5
        '
        'cOK
        '
        Me.cOK.HeaderText = ""
        Me.cOK.MinimumWidth = 100
        Me.cOK.Name = "cOK"
        Me.cOK.ReadOnly = True
        Me.cOK.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cOK.Text = "OK"
        Me.cOK.UseColumnTextForButtonValue = True
        '
        'cEdit
        '
        Me.cEdit.HeaderText = ""
        Me.cEdit.MinimumWidth = 75
        Me.cEdit.Name = "cEdit"
        Me.cEdit.ReadOnly = True
        Me.cEdit.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cEdit.Text = "Ändern"
        Me.cEdit.UseColumnTextForButtonValue = True
        Me.cEdit.Width = 75
        '
        'cDel
        '
        Me.cDel.HeaderText = ""
        Me.cDel.MinimumWidth = 75
        Me.cDel.Name = "cDel"
        Me.cDel.ReadOnly = True
        Me.cDel.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cDel.Text = "Löschen"
        Me.cDel.UseColumnTextForButtonValue = True
        Me.cDel.Width = 75
        '
        'frmZeitterminalV2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(652, 564)
        Me.Controls.Add(Me.scMain)
        Me.Controls.Add(Me.Panel1)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Child
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.appointment_new
        Me.Margin = New System.Windows.Forms.Padding(3)
        Me.MaximizeBox = True
        CType(Me, System.Windows.Forms.Form).MinimumSize = New System.Drawing.Size(560, 564)
        Me.Name = "frmZeitterminalV2"
        Me.Text = "Zeitterminal"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.scMain, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tsZeitterminal.ResumeLayout(False)
        Me.tsZeitterminal.PerformLayout()
        Me.scMain.Panel1.ResumeLayout(False)
        Me.scMain.Panel2.ResumeLayout(False)
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scMain.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tsMail.ResumeLayout(False)
        Me.tsMail.PerformLayout()
        Me.pZuBuchendeZeiten.ResumeLayout(False)
        Me.pZuBuchendeZeiten.PerformLayout()
        CType(Me.dgTerminal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.pZeitErfassen.ResumeLayout(False)
        Me.pZeitErfassen.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tTime As Timer
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lblHeaderHinweis As Label
    Friend WithEvents lblHeadertext As Label
    Friend WithEvents lblHeaderColor As Label
    Friend WithEvents scMain As SplitContainer
    Friend WithEvents Panel3 As Panel
    Friend WithEvents mvPosteingang As Mailview
    Friend WithEvents Panel2 As Panel
    Friend WithEvents dgTerminal As Chronos.DataGridViewX
    Friend WithEvents tsZeitterminal As ToolStrip
    Friend WithEvents tscmdEditDay As ToolStripButton
    Friend WithEvents tscmdRefresh As ToolStripButton
    Friend WithEvents tsMail As ToolStrip
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents tscmdMailDel As ToolStripButton
    Friend WithEvents tscmdMailArch As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tscmdMailNew As ToolStripButton
    Friend WithEvents tslblMailCount As ToolStripLabel
    Friend WithEvents tslblUsername As ToolStripLabel
    Friend WithEvents tsmiOptionen As ToolStripDropDownButton
    Friend WithEvents mickAutostart As ToolStripMenuItem
    Friend WithEvents mickKW As ToolStripMenuItem
    Friend WithEvents mickDay As ToolStripMenuItem
    Friend WithEvents EchtzeitErfassung1 As EchtzeitErfassung
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton1 As ToolStripDropDownButton
    Friend WithEvents mickAutoMailReadOnOpen As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents pZuBuchendeZeiten As Panel
    Friend WithEvents ToolStrip2 As ToolStrip
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents pZeitErfassen As Panel
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripLabel3 As ToolStripLabel
    Friend WithEvents tscmdAcceptDays As ToolStripButton
    Friend WithEvents cKW As DataGridViewTextBoxColumn
    Friend WithEvents cDay As DataGridViewTextBoxColumn
    Friend WithEvents cDatum As DataGridViewTextBoxColumn
    Friend WithEvents cZeiten As DataGridViewTextBoxColumn
    Friend WithEvents cNachtdienst As DataGridViewImageColumn
    Friend WithEvents cOK As DataGridViewButtonColumn
    Friend WithEvents cEdit As DataGridViewButtonColumn
    Friend WithEvents cDel As DataGridViewButtonColumn
End Class
