<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMailbox
    Inherits Chronos.ATFormEx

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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMailbox))
        Me.mvPosteingang = New Chronos.Mailview()
        Me.tsPosteingang = New System.Windows.Forms.ToolStrip()
        Me.tsckArchivPosteingang = New System.Windows.Forms.ToolStripButton()
        Me.tscmdDeleteMail = New System.Windows.Forms.ToolStripButton()
        Me.tscmdArchiv = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdNewMail = New System.Windows.Forms.ToolStripButton()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiOptionen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mickAutoMailReadOnOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdRefreshMails = New System.Windows.Forms.ToolStripButton()
        Me.tsPosteingang.SuspendLayout()
        Me.tsHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'mvPosteingang
        '
        Me.mvPosteingang.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mvPosteingang.Location = New System.Drawing.Point(3, 100)
        Me.mvPosteingang.MailBoxType = Chronos.Mails.MailBoxTypes.Inbox
        Me.mvPosteingang.MailType = Chronos.Mails.MailTypes.Undeleted
        Me.mvPosteingang.Margin = New System.Windows.Forms.Padding(16, 3, 16, 3)
        Me.mvPosteingang.Name = "mvPosteingang"
        Me.mvPosteingang.SearchbarVisible = False
        Me.mvPosteingang.ShowFolders = True
        Me.mvPosteingang.ShowStatusStrip = True
        Me.mvPosteingang.Size = New System.Drawing.Size(948, 454)
        Me.mvPosteingang.TabIndex = 1
        Me.mvPosteingang.UserId = 0
        '
        'tsPosteingang
        '
        Me.tsPosteingang.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsPosteingang.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsPosteingang.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tsPosteingang.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsckArchivPosteingang, Me.tscmdDeleteMail, Me.tscmdArchiv, Me.ToolStripSeparator2, Me.tscmdNewMail})
        Me.tsPosteingang.Location = New System.Drawing.Point(3, 69)
        Me.tsPosteingang.Name = "tsPosteingang"
        Me.tsPosteingang.Size = New System.Drawing.Size(948, 31)
        Me.tsPosteingang.TabIndex = 6
        Me.tsPosteingang.Text = "ToolStrip1"
        '
        'tsckArchivPosteingang
        '
        Me.tsckArchivPosteingang.CheckOnClick = True
        Me.tsckArchivPosteingang.Image = My.Resources.Resources.CheckedFalse
        Me.tsckArchivPosteingang.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsckArchivPosteingang.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsckArchivPosteingang.Name = "tsckArchivPosteingang"
        Me.tsckArchivPosteingang.Size = New System.Drawing.Size(123, 28)
        Me.tsckArchivPosteingang.Text = "Archiv anzeigen"
        '
        'tscmdDeleteMail
        '
        Me.tscmdDeleteMail.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdDeleteMail.Image = My.Resources.ApoM_Icons.edit_delete
        Me.tscmdDeleteMail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdDeleteMail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDeleteMail.Name = "tscmdDeleteMail"
        Me.tscmdDeleteMail.Size = New System.Drawing.Size(87, 28)
        Me.tscmdDeleteMail.Text = "&Löschen"
        Me.tscmdDeleteMail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdArchiv
        '
        Me.tscmdArchiv.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdArchiv.Image = My.Resources.ApoM_Icons.document_open
        Me.tscmdArchiv.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdArchiv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdArchiv.Name = "tscmdArchiv"
        Me.tscmdArchiv.Size = New System.Drawing.Size(104, 28)
        Me.tscmdArchiv.Text = "&Archivieren"
        Me.tscmdArchiv.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'tscmdNewMail
        '
        Me.tscmdNewMail.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdNewMail.Image = My.Resources.ApoM_Icons.mail_message_new
        Me.tscmdNewMail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdNewMail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdNewMail.Name = "tscmdNewMail"
        Me.tscmdNewMail.Size = New System.Drawing.Size(130, 28)
        Me.tscmdNewMail.Text = "&Neue Nachricht"
        Me.tscmdNewMail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblUsername, Me.ToolStripSeparator1, Me.tsmiOptionen, Me.tscmdRefreshMails})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(948, 39)
        Me.tsHeader.TabIndex = 75
        Me.tsHeader.Text = "ToolStrip1"
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(130, 36)
        Me.tslblUsername.Text = "Michael Jackson"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tsmiOptionen
        '
        Me.tsmiOptionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mickAutoMailReadOnOpen})
        Me.tsmiOptionen.Image = My.Resources.ApoM_Icons.emblem_system
        Me.tsmiOptionen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmiOptionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiOptionen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiOptionen.Name = "tsmiOptionen"
        Me.tsmiOptionen.Size = New System.Drawing.Size(45, 36)
        Me.tsmiOptionen.Text = "&Optionen"
        Me.tsmiOptionen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        'tscmdRefreshMails
        '
        Me.tscmdRefreshMails.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefreshMails.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdRefreshMails.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefreshMails.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdRefreshMails.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRefreshMails.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRefreshMails.Name = "tscmdRefreshMails"
        Me.tscmdRefreshMails.Size = New System.Drawing.Size(36, 36)
        Me.tscmdRefreshMails.Text = "&Aktualisieren"
        Me.tscmdRefreshMails.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmMailbox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(954, 557)
        Me.Controls.Add(Me.mvPosteingang)
        Me.Controls.Add(Me.tsPosteingang)
        Me.Controls.Add(Me.tsHeader)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.ATFixed
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.internet_mail
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(543, 218)
        Me.Name = "frmMailbox"
        Me.Text = "Nachrichten"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.tsPosteingang, 0)
        Me.Controls.SetChildIndex(Me.mvPosteingang, 0)
        Me.tsPosteingang.ResumeLayout(False)
        Me.tsPosteingang.PerformLayout()
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsPosteingang As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdArchiv As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdDeleteMail As System.Windows.Forms.ToolStripButton
    Friend WithEvents mvPosteingang As Chronos.Mailview
    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblUsername As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsckArchivPosteingang As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiOptionen As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mickAutoMailReadOnOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tscmdNewMail As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdRefreshMails As System.Windows.Forms.ToolStripButton

End Class
