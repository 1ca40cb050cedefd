<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMail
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMail))
        Me.pHeader = New System.Windows.Forms.Panel()
        Me.cmdEmpfaengerHinzufuegen = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tsMail = New System.Windows.Forms.ToolStrip()
        Me.tscmdMailNew = New System.Windows.Forms.ToolStripButton()
        Me.tscmdMailSend = New System.Windows.Forms.ToolStripButton()
        Me.tscmdMailReply = New System.Windows.Forms.ToolStripButton()
        Me.tscmdMailReplyAll = New System.Windows.Forms.ToolStripButton()
        Me.tscmdMailForward = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.tssPrint = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdMailArchive = New System.Windows.Forms.ToolStripButton()
        Me.tscmdMailDelete = New System.Windows.Forms.ToolStripButton()
        Me.tscmdMailCheck = New System.Windows.Forms.ToolStripButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAbsender = New System.Windows.Forms.TextBox()
        Me.txtEmpfaenger = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBetreff = New System.Windows.Forms.TextBox()
        Me.picMember = New System.Windows.Forms.PictureBox()
        Me.cmdBestaetigt = New System.Windows.Forms.Button()
        Me.lblBestaetigt = New System.Windows.Forms.Label()
        Me.pFooter = New System.Windows.Forms.Panel()
        Me.ssFooter = New System.Windows.Forms.StatusStrip()
        Me.ssTextLength = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tscmdAdminMailIDIncrease = New System.Windows.Forms.ToolStripSplitButton()
        Me.tscmdLoadMail = New System.Windows.Forms.ToolStripSplitButton()
        Me.tscmdAdminMailIDDecrease = New System.Windows.Forms.ToolStripSplitButton()
        Me.pMain = New System.Windows.Forms.Panel()
        Me.rtxtBody = New System.Windows.Forms.RichTextBox()
        Me.tsFormatMail = New System.Windows.Forms.ToolStrip()
        Me.miUndo = New System.Windows.Forms.ToolStripButton()
        Me.miRedo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscbFormatFont = New System.Windows.Forms.ToolStripComboBox()
        Me.tscbFormatFontsize = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.miFormatRegular = New System.Windows.Forms.ToolStripButton()
        Me.miFormatBold = New System.Windows.Forms.ToolStripButton()
        Me.miFormatItalic = New System.Windows.Forms.ToolStripButton()
        Me.miFormatUnderline = New System.Windows.Forms.ToolStripButton()
        Me.miFormatStroke = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.miAlignLeft = New System.Windows.Forms.ToolStripButton()
        Me.miAlignCenter = New System.Windows.Forms.ToolStripButton()
        Me.miAlignRight = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.miForecolor = New Chronos.OfficePickers.ColorPicker.ToolStripColorPicker()
        Me.miBackcolor = New Chronos.OfficePickers.ColorPicker.ToolStripColorPicker()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.miFormatListBullet = New System.Windows.Forms.ToolStripButton()
        Me.miReadOnly = New System.Windows.Forms.ToolStripButton()
        Me.miImportant = New System.Windows.Forms.ToolStripButton()
        Me.ttTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.pHeader.SuspendLayout()
        Me.tsMail.SuspendLayout()
        CType(Me.picMember, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pFooter.SuspendLayout()
        Me.ssFooter.SuspendLayout()
        Me.pMain.SuspendLayout()
        Me.tsFormatMail.SuspendLayout()
        Me.SuspendLayout()
        '
        'pHeader
        '
        Me.pHeader.Controls.Add(Me.cmdEmpfaengerHinzufuegen)
        Me.pHeader.Controls.Add(Me.Label2)
        Me.pHeader.Controls.Add(Me.tsMail)
        Me.pHeader.Controls.Add(Me.Label3)
        Me.pHeader.Controls.Add(Me.txtAbsender)
        Me.pHeader.Controls.Add(Me.txtEmpfaenger)
        Me.pHeader.Controls.Add(Me.Label1)
        Me.pHeader.Controls.Add(Me.txtBetreff)
        Me.pHeader.Controls.Add(Me.picMember)
        Me.pHeader.Controls.Add(Me.cmdBestaetigt)
        Me.pHeader.Controls.Add(Me.lblBestaetigt)
        Me.pHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pHeader.Location = New System.Drawing.Point(3, 30)
        Me.pHeader.Name = "pHeader"
        Me.pHeader.Size = New System.Drawing.Size(756, 130)
        Me.pHeader.TabIndex = 8
        '
        'cmdEmpfaengerHinzufuegen
        '
        Me.cmdEmpfaengerHinzufuegen.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdEmpfaengerHinzufuegen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdEmpfaengerHinzufuegen.Location = New System.Drawing.Point(38, 70)
        Me.cmdEmpfaengerHinzufuegen.Name = "cmdEmpfaengerHinzufuegen"
        Me.cmdEmpfaengerHinzufuegen.Size = New System.Drawing.Size(93, 22)
        Me.cmdEmpfaengerHinzufuegen.TabIndex = 15
        Me.cmdEmpfaengerHinzufuegen.Text = "Empfänger"
        Me.cmdEmpfaengerHinzufuegen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdEmpfaengerHinzufuegen.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(42, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 14)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Empfänger"
        '
        'tsMail
        '
        Me.tsMail.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.tsMail.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMail.ImageScalingSize = New System.Drawing.Size(28, 28)
        Me.tsMail.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdMailNew, Me.tscmdMailSend, Me.tscmdMailReply, Me.tscmdMailReplyAll, Me.tscmdMailForward, Me.tscmdPrint, Me.tssPrint, Me.tscmdMailArchive, Me.tscmdMailDelete, Me.tscmdMailCheck})
        Me.tsMail.Location = New System.Drawing.Point(0, 0)
        Me.tsMail.Name = "tsMail"
        Me.tsMail.Size = New System.Drawing.Size(756, 35)
        Me.tsMail.TabIndex = 25
        Me.tsMail.Text = "ToolStrip1"
        '
        'tscmdMailNew
        '
        Me.tscmdMailNew.Image = CType(resources.GetObject("tscmdMailNew.Image"), System.Drawing.Image)
        Me.tscmdMailNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdMailNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdMailNew.Name = "tscmdMailNew"
        Me.tscmdMailNew.Size = New System.Drawing.Size(61, 32)
        Me.tscmdMailNew.Text = "&Neu"
        Me.tscmdMailNew.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdMailSend
        '
        Me.tscmdMailSend.Image = CType(resources.GetObject("tscmdMailSend.Image"), System.Drawing.Image)
        Me.tscmdMailSend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdMailSend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdMailSend.Name = "tscmdMailSend"
        Me.tscmdMailSend.Size = New System.Drawing.Size(81, 32)
        Me.tscmdMailSend.Text = "&Senden"
        Me.tscmdMailSend.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tscmdMailSend.Visible = False
        '
        'tscmdMailReply
        '
        Me.tscmdMailReply.Image = CType(resources.GetObject("tscmdMailReply.Image"), System.Drawing.Image)
        Me.tscmdMailReply.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdMailReply.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdMailReply.Name = "tscmdMailReply"
        Me.tscmdMailReply.Size = New System.Drawing.Size(99, 32)
        Me.tscmdMailReply.Text = "&Antworten"
        Me.tscmdMailReply.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdMailReplyAll
        '
        Me.tscmdMailReplyAll.Image = My.Resources.ApoM_Icons.mail_reply_all
        Me.tscmdMailReplyAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdMailReplyAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdMailReplyAll.Name = "tscmdMailReplyAll"
        Me.tscmdMailReplyAll.Size = New System.Drawing.Size(127, 32)
        Me.tscmdMailReplyAll.Text = "All&en antworten"
        Me.tscmdMailReplyAll.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdMailForward
        '
        Me.tscmdMailForward.Enabled = False
        Me.tscmdMailForward.Image = CType(resources.GetObject("tscmdMailForward.Image"), System.Drawing.Image)
        Me.tscmdMailForward.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdMailForward.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdMailForward.Name = "tscmdMailForward"
        Me.tscmdMailForward.Size = New System.Drawing.Size(106, 32)
        Me.tscmdMailForward.Text = "&Weiterleiten"
        Me.tscmdMailForward.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tscmdMailForward.Visible = False
        '
        'tscmdPrint
        '
        Me.tscmdPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrint.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Size = New System.Drawing.Size(84, 32)
        Me.tscmdPrint.Text = "&Drucken"
        '
        'tssPrint
        '
        Me.tssPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tssPrint.Name = "tssPrint"
        Me.tssPrint.Size = New System.Drawing.Size(6, 35)
        '
        'tscmdMailArchive
        '
        Me.tscmdMailArchive.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdMailArchive.Image = CType(resources.GetObject("tscmdMailArchive.Image"), System.Drawing.Image)
        Me.tscmdMailArchive.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdMailArchive.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdMailArchive.Name = "tscmdMailArchive"
        Me.tscmdMailArchive.Size = New System.Drawing.Size(99, 32)
        Me.tscmdMailArchive.Text = "A&rchivieren"
        Me.tscmdMailArchive.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdMailDelete
        '
        Me.tscmdMailDelete.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdMailDelete.Image = CType(resources.GetObject("tscmdMailDelete.Image"), System.Drawing.Image)
        Me.tscmdMailDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdMailDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdMailDelete.Name = "tscmdMailDelete"
        Me.tscmdMailDelete.Size = New System.Drawing.Size(84, 32)
        Me.tscmdMailDelete.Text = "&Löschen"
        Me.tscmdMailDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdMailCheck
        '
        Me.tscmdMailCheck.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdMailCheck.Image = CType(resources.GetObject("tscmdMailCheck.Image"), System.Drawing.Image)
        Me.tscmdMailCheck.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdMailCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdMailCheck.Name = "tscmdMailCheck"
        Me.tscmdMailCheck.Size = New System.Drawing.Size(75, 32)
        Me.tscmdMailCheck.Text = "&Prüfen"
        Me.tscmdMailCheck.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(42, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 14)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Betreff"
        '
        'txtAbsender
        '
        Me.txtAbsender.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAbsender.Location = New System.Drawing.Point(137, 42)
        Me.txtAbsender.Name = "txtAbsender"
        Me.txtAbsender.ReadOnly = True
        Me.txtAbsender.Size = New System.Drawing.Size(499, 22)
        Me.txtAbsender.TabIndex = 25
        '
        'txtEmpfaenger
        '
        Me.txtEmpfaenger.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmpfaenger.Location = New System.Drawing.Point(137, 70)
        Me.txtEmpfaenger.Name = "txtEmpfaenger"
        Me.txtEmpfaenger.ReadOnly = True
        Me.txtEmpfaenger.Size = New System.Drawing.Size(499, 22)
        Me.txtEmpfaenger.TabIndex = 30
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(42, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 14)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Absender"
        '
        'txtBetreff
        '
        Me.txtBetreff.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBetreff.Location = New System.Drawing.Point(137, 98)
        Me.txtBetreff.MaxLength = 250
        Me.txtBetreff.Name = "txtBetreff"
        Me.txtBetreff.Size = New System.Drawing.Size(499, 22)
        Me.txtBetreff.TabIndex = 40
        '
        'picMember
        '
        Me.picMember.Image = My.Resources.ApoM_Icons.address_book_new
        Me.picMember.Location = New System.Drawing.Point(12, 70)
        Me.picMember.Name = "picMember"
        Me.picMember.Size = New System.Drawing.Size(22, 22)
        Me.picMember.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picMember.TabIndex = 26
        Me.picMember.TabStop = False
        '
        'cmdBestaetigt
        '
        Me.cmdBestaetigt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBestaetigt.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdBestaetigt.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.cmdBestaetigt.Image = CType(resources.GetObject("cmdBestaetigt.Image"), System.Drawing.Image)
        Me.cmdBestaetigt.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdBestaetigt.Location = New System.Drawing.Point(665, 42)
        Me.cmdBestaetigt.Name = "cmdBestaetigt"
        Me.cmdBestaetigt.Padding = New System.Windows.Forms.Padding(0, 10, 0, 10)
        Me.cmdBestaetigt.Size = New System.Drawing.Size(75, 79)
        Me.cmdBestaetigt.TabIndex = 45
        Me.cmdBestaetigt.Text = "Bestätigen"
        Me.cmdBestaetigt.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdBestaetigt.UseVisualStyleBackColor = True
        Me.cmdBestaetigt.Visible = False
        '
        'lblBestaetigt
        '
        Me.lblBestaetigt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBestaetigt.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBestaetigt.Location = New System.Drawing.Point(665, 42)
        Me.lblBestaetigt.Name = "lblBestaetigt"
        Me.lblBestaetigt.Size = New System.Drawing.Size(75, 79)
        Me.lblBestaetigt.TabIndex = 24
        Me.lblBestaetigt.Text = "01.01.1900 00:00:00 bestätigt."
        Me.lblBestaetigt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBestaetigt.Visible = False
        '
        'pFooter
        '
        Me.pFooter.Controls.Add(Me.ssFooter)
        Me.pFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pFooter.Location = New System.Drawing.Point(3, 555)
        Me.pFooter.Name = "pFooter"
        Me.pFooter.Size = New System.Drawing.Size(756, 23)
        Me.pFooter.TabIndex = 9
        '
        'ssFooter
        '
        Me.ssFooter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ssTextLength, Me.tscmdAdminMailIDIncrease, Me.tscmdLoadMail, Me.tscmdAdminMailIDDecrease})
        Me.ssFooter.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ssFooter.Location = New System.Drawing.Point(0, 1)
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.Size = New System.Drawing.Size(756, 22)
        Me.ssFooter.SizingGrip = False
        Me.ssFooter.TabIndex = 8
        '
        'ssTextLength
        '
        Me.ssTextLength.Name = "ssTextLength"
        Me.ssTextLength.Size = New System.Drawing.Size(91, 17)
        Me.ssTextLength.Text = "ssTextLength"
        '
        'tscmdAdminMailIDIncrease
        '
        Me.tscmdAdminMailIDIncrease.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdAdminMailIDIncrease.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdAdminMailIDIncrease.DropDownButtonWidth = 0
        Me.tscmdAdminMailIDIncrease.Image = My.Resources.ApoM_Icons.go_next
        Me.tscmdAdminMailIDIncrease.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdAdminMailIDIncrease.Name = "tscmdAdminMailIDIncrease"
        Me.tscmdAdminMailIDIncrease.Size = New System.Drawing.Size(21, 20)
        Me.tscmdAdminMailIDIncrease.Text = "nächste Mail"
        '
        'tscmdLoadMail
        '
        Me.tscmdLoadMail.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdLoadMail.DropDownButtonWidth = 0
        Me.tscmdLoadMail.Image = My.Resources.ApoM_Icons.applications_system
        Me.tscmdLoadMail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdLoadMail.Name = "tscmdLoadMail"
        Me.tscmdLoadMail.Size = New System.Drawing.Size(89, 20)
        Me.tscmdLoadMail.Text = "Mail by ID"
        '
        'tscmdAdminMailIDDecrease
        '
        Me.tscmdAdminMailIDDecrease.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdAdminMailIDDecrease.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdAdminMailIDDecrease.DropDownButtonWidth = 0
        Me.tscmdAdminMailIDDecrease.Image = My.Resources.ApoM_Icons.go_previous
        Me.tscmdAdminMailIDDecrease.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdAdminMailIDDecrease.Name = "tscmdAdminMailIDDecrease"
        Me.tscmdAdminMailIDDecrease.Size = New System.Drawing.Size(21, 20)
        Me.tscmdAdminMailIDDecrease.Text = "vorherige Mail"
        '
        'pMain
        '
        Me.pMain.Controls.Add(Me.rtxtBody)
        Me.pMain.Controls.Add(Me.tsFormatMail)
        Me.pMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pMain.Location = New System.Drawing.Point(3, 160)
        Me.pMain.Name = "pMain"
        Me.pMain.Size = New System.Drawing.Size(756, 395)
        Me.pMain.TabIndex = 50
        '
        'rtxtBody
        '
        Me.rtxtBody.AcceptsTab = True
        Me.rtxtBody.BackColor = System.Drawing.Color.White
        Me.rtxtBody.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtxtBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtxtBody.HideSelection = False
        Me.rtxtBody.Location = New System.Drawing.Point(0, 29)
        Me.rtxtBody.MaxLength = 20000
        Me.rtxtBody.Name = "rtxtBody"
        Me.rtxtBody.Size = New System.Drawing.Size(756, 366)
        Me.rtxtBody.TabIndex = 1
        Me.rtxtBody.Text = ""
        '
        'tsFormatMail
        '
        Me.tsFormatMail.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsFormatMail.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsFormatMail.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.tsFormatMail.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miUndo, Me.miRedo, Me.ToolStripSeparator6, Me.tscbFormatFont, Me.tscbFormatFontsize, Me.ToolStripSeparator2, Me.miFormatRegular, Me.miFormatBold, Me.miFormatItalic, Me.miFormatUnderline, Me.miFormatStroke, Me.ToolStripSeparator1, Me.miAlignLeft, Me.miAlignCenter, Me.miAlignRight, Me.ToolStripSeparator3, Me.miForecolor, Me.miBackcolor, Me.ToolStripSeparator4, Me.miFormatListBullet, Me.miReadOnly, Me.miImportant})
        Me.tsFormatMail.Location = New System.Drawing.Point(0, 0)
        Me.tsFormatMail.Name = "tsFormatMail"
        Me.tsFormatMail.Size = New System.Drawing.Size(756, 29)
        Me.tsFormatMail.TabIndex = 6
        Me.tsFormatMail.Text = "ToolStrip1"
        '
        'miUndo
        '
        Me.miUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miUndo.Image = My.Resources.ApoM_Icons.action_undo
        Me.miUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miUndo.Name = "miUndo"
        Me.miUndo.Size = New System.Drawing.Size(26, 26)
        Me.miUndo.Text = "Wiederholen"
        '
        'miRedo
        '
        Me.miRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miRedo.Image = My.Resources.ApoM_Icons.action_redo
        Me.miRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miRedo.Name = "miRedo"
        Me.miRedo.Size = New System.Drawing.Size(26, 26)
        Me.miRedo.Text = "Rückgängig"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 29)
        '
        'tscbFormatFont
        '
        Me.tscbFormatFont.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbFormatFont.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tscbFormatFont.Items.AddRange(New Object() {"Calibri", "Courier New", "Tahoma", "Verdana"})
        Me.tscbFormatFont.Name = "tscbFormatFont"
        Me.tscbFormatFont.Size = New System.Drawing.Size(121, 29)
        Me.tscbFormatFont.ToolTipText = "Schriftart"
        '
        'tscbFormatFontsize
        '
        Me.tscbFormatFontsize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbFormatFontsize.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tscbFormatFontsize.Items.AddRange(New Object() {"6", "7", "8", "9", "10", "11", "12", "14", "16", "18", "20"})
        Me.tscbFormatFontsize.Name = "tscbFormatFontsize"
        Me.tscbFormatFontsize.Size = New System.Drawing.Size(75, 29)
        Me.tscbFormatFontsize.ToolTipText = "Schriftgröße"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 29)
        '
        'miFormatRegular
        '
        Me.miFormatRegular.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.miFormatRegular.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.miFormatRegular.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miFormatRegular.Name = "miFormatRegular"
        Me.miFormatRegular.Size = New System.Drawing.Size(23, 26)
        Me.miFormatRegular.Text = "N"
        Me.miFormatRegular.ToolTipText = "Normal"
        '
        'miFormatBold
        '
        Me.miFormatBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.miFormatBold.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.miFormatBold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miFormatBold.Name = "miFormatBold"
        Me.miFormatBold.Size = New System.Drawing.Size(23, 26)
        Me.miFormatBold.Text = "F"
        Me.miFormatBold.ToolTipText = "Fett"
        '
        'miFormatItalic
        '
        Me.miFormatItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.miFormatItalic.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.miFormatItalic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miFormatItalic.Name = "miFormatItalic"
        Me.miFormatItalic.Size = New System.Drawing.Size(23, 26)
        Me.miFormatItalic.Text = "K"
        Me.miFormatItalic.ToolTipText = "Kursiv"
        '
        'miFormatUnderline
        '
        Me.miFormatUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.miFormatUnderline.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.miFormatUnderline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miFormatUnderline.Name = "miFormatUnderline"
        Me.miFormatUnderline.Size = New System.Drawing.Size(23, 26)
        Me.miFormatUnderline.Text = "U"
        Me.miFormatUnderline.ToolTipText = "Unterstrichen"
        '
        'miFormatStroke
        '
        Me.miFormatStroke.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.miFormatStroke.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Strikeout, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.miFormatStroke.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miFormatStroke.Name = "miFormatStroke"
        Me.miFormatStroke.Size = New System.Drawing.Size(23, 26)
        Me.miFormatStroke.Text = "D"
        Me.miFormatStroke.ToolTipText = "Durchgestrichen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 29)
        '
        'miAlignLeft
        '
        Me.miAlignLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miAlignLeft.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.miAlignLeft.Image = CType(resources.GetObject("miAlignLeft.Image"), System.Drawing.Image)
        Me.miAlignLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miAlignLeft.Name = "miAlignLeft"
        Me.miAlignLeft.Size = New System.Drawing.Size(26, 26)
        Me.miAlignLeft.Text = "AlignL"
        Me.miAlignLeft.ToolTipText = "Linksbündig"
        '
        'miAlignCenter
        '
        Me.miAlignCenter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miAlignCenter.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.miAlignCenter.Image = CType(resources.GetObject("miAlignCenter.Image"), System.Drawing.Image)
        Me.miAlignCenter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miAlignCenter.Name = "miAlignCenter"
        Me.miAlignCenter.Size = New System.Drawing.Size(26, 26)
        Me.miAlignCenter.Text = "AlignC"
        Me.miAlignCenter.ToolTipText = "Zentriert"
        '
        'miAlignRight
        '
        Me.miAlignRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miAlignRight.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.miAlignRight.Image = CType(resources.GetObject("miAlignRight.Image"), System.Drawing.Image)
        Me.miAlignRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miAlignRight.Name = "miAlignRight"
        Me.miAlignRight.Size = New System.Drawing.Size(26, 26)
        Me.miAlignRight.Text = "AlignR"
        Me.miAlignRight.ToolTipText = "Rechtsbündig"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 29)
        '
        'miForecolor
        '
        Me.miForecolor.AutoSize = False
        Me.miForecolor.ButtonDisplayStyle = Chronos.OfficePickers.ColorPicker.ToolStripColorPickerDisplayType.UnderLineAndText
        Me.miForecolor.Color = System.Drawing.Color.Black
        Me.miForecolor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        Me.miForecolor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miForecolor.Name = "miForecolor"
        Me.miForecolor.Size = New System.Drawing.Size(30, 23)
        Me.miForecolor.Text = "A"
        Me.miForecolor.ToolTipText = "Schriftfarbe"
        '
        'miBackcolor
        '
        Me.miBackcolor.AutoSize = False
        Me.miBackcolor.ButtonDisplayStyle = Chronos.OfficePickers.ColorPicker.ToolStripColorPickerDisplayType.UnderLineAndImage
        Me.miBackcolor.Color = System.Drawing.Color.White
        Me.miBackcolor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        Me.miBackcolor.Image = My.Resources.ApoM_Icons.applications_graphics
        Me.miBackcolor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miBackcolor.Name = "miBackcolor"
        Me.miBackcolor.Size = New System.Drawing.Size(30, 23)
        Me.miBackcolor.Text = "H"
        Me.miBackcolor.ToolTipText = "Hintergrundfarbe"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 29)
        '
        'miFormatListBullet
        '
        Me.miFormatListBullet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miFormatListBullet.Image = CType(resources.GetObject("miFormatListBullet.Image"), System.Drawing.Image)
        Me.miFormatListBullet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miFormatListBullet.Name = "miFormatListBullet"
        Me.miFormatListBullet.Size = New System.Drawing.Size(26, 26)
        Me.miFormatListBullet.Text = "Liste"
        Me.miFormatListBullet.ToolTipText = "Liste mit Punkten"
        '
        'miReadOnly
        '
        Me.miReadOnly.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.miReadOnly.CheckOnClick = True
        Me.miReadOnly.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miReadOnly.Enabled = False
        Me.miReadOnly.Image = My.Resources.Resources.change_password_ok
        Me.miReadOnly.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miReadOnly.Name = "miReadOnly"
        Me.miReadOnly.Size = New System.Drawing.Size(26, 26)
        Me.miReadOnly.Text = "Als schreibgeschützt markieren"
        '
        'miImportant
        '
        Me.miImportant.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.miImportant.CheckOnClick = True
        Me.miImportant.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.miImportant.Enabled = False
        Me.miImportant.Image = My.Resources.ApoM_Icons.emblem_important
        Me.miImportant.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miImportant.Name = "miImportant"
        Me.miImportant.Size = New System.Drawing.Size(26, 26)
        Me.miImportant.Text = "Wichtig"
        Me.miImportant.ToolTipText = "Als wichtig markieren"
        '
        'ttTip
        '
        Me.ttTip.IsBalloon = True
        Me.ttTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ttTip.ToolTipTitle = "Hinweis"
        '
        'frmMail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(762, 581)
        Me.Controls.Add(Me.pMain)
        Me.Controls.Add(Me.pFooter)
        Me.Controls.Add(Me.pHeader)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Sizeable
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.internet_mail
        Me.KeyPreview = True
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(610, 230)
        Me.Name = "frmMail"
        Me.Text = "Nachricht"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.pHeader, 0)
        Me.Controls.SetChildIndex(Me.pFooter, 0)
        Me.Controls.SetChildIndex(Me.pMain, 0)
        Me.pHeader.ResumeLayout(False)
        Me.pHeader.PerformLayout()
        Me.tsMail.ResumeLayout(False)
        Me.tsMail.PerformLayout()
        CType(Me.picMember, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pFooter.ResumeLayout(False)
        Me.pFooter.PerformLayout()
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        Me.pMain.ResumeLayout(False)
        Me.pMain.PerformLayout()
        Me.tsFormatMail.ResumeLayout(False)
        Me.tsFormatMail.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pHeader As System.Windows.Forms.Panel
    Friend WithEvents cmdBestaetigt As System.Windows.Forms.Button
    Friend WithEvents cmdEmpfaengerHinzufuegen As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBetreff As System.Windows.Forms.TextBox
    Friend WithEvents txtEmpfaenger As System.Windows.Forms.TextBox
    Friend WithEvents txtAbsender As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pFooter As System.Windows.Forms.Panel
    Friend WithEvents ssFooter As System.Windows.Forms.StatusStrip
    Friend WithEvents pMain As System.Windows.Forms.Panel
    Friend WithEvents ssTextLength As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblBestaetigt As System.Windows.Forms.Label
    Friend WithEvents tsMail As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdMailSend As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdMailNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdMailReply As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdMailForward As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdMailArchive As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdMailDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdMailCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents picMember As System.Windows.Forms.PictureBox
    Friend WithEvents rtxtBody As System.Windows.Forms.RichTextBox
    Friend WithEvents tsFormatMail As System.Windows.Forms.ToolStrip
    Friend WithEvents miFormatBold As System.Windows.Forms.ToolStripButton
    Friend WithEvents miFormatItalic As System.Windows.Forms.ToolStripButton
    Friend WithEvents miFormatUnderline As System.Windows.Forms.ToolStripButton
    Friend WithEvents miFormatStroke As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscbFormatFontsize As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents miFormatRegular As System.Windows.Forms.ToolStripButton
    Friend WithEvents miAlignLeft As System.Windows.Forms.ToolStripButton
    Friend WithEvents miAlignCenter As System.Windows.Forms.ToolStripButton
    Friend WithEvents miAlignRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miForecolor As Chronos.OfficePickers.ColorPicker.ToolStripColorPicker
    Friend WithEvents miBackcolor As Chronos.OfficePickers.ColorPicker.ToolStripColorPicker
    Friend WithEvents tscbFormatFont As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ttTip As System.Windows.Forms.ToolTip
    Friend WithEvents miFormatListBullet As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miReadOnly As System.Windows.Forms.ToolStripButton
    Friend WithEvents miImportant As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssPrint As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents miRedo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tscmdLoadMail As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tscmdAdminMailIDIncrease As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tscmdAdminMailIDDecrease As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tscmdMailReplyAll As System.Windows.Forms.ToolStripButton
End Class
