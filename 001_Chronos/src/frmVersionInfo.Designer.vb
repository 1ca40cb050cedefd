<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVersionInfo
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVersionInfo))
    Me.lblHeadertext = New System.Windows.Forms.Label()
    Me.lblHeaderColor = New System.Windows.Forms.Label()
    Me.rtxtInfo = New System.Windows.Forms.RichTextBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.tsVersInfo = New System.Windows.Forms.ToolStrip()
    Me.tscmdSkipUpdate = New System.Windows.Forms.ToolStripButton()
    Me.tscmdInstallUpdate = New System.Windows.Forms.ToolStripButton()
    Me.tscmdHomepage = New System.Windows.Forms.ToolStripButton()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
    Me.rtxtMobileWebsite = New System.Windows.Forms.RichTextBox()
    Me.lblNewVersion = New Chronos.RoundedLabel()
    Me.lblCurVersion = New Chronos.RoundedLabel()
    Me.lblminVersion = New Chronos.RoundedLabel()
    Me.lblMessage = New Chronos.RoundedLabel()
    Me.rtxtDirectLink = New System.Windows.Forms.RichTextBox()
    Me.tsVersInfo.SuspendLayout()
    Me.TableLayoutPanel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'lblHeadertext
    '
    Me.lblHeadertext.AutoSize = True
    Me.lblHeadertext.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblHeadertext.Location = New System.Drawing.Point(13, 49)
    Me.lblHeadertext.Name = "lblHeadertext"
    Me.lblHeadertext.Size = New System.Drawing.Size(305, 29)
    Me.lblHeadertext.TabIndex = 78
    Me.lblHeadertext.Text = "ApoTimer - Was ist neu?"
    '
    'lblHeaderColor
    '
    Me.lblHeaderColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblHeaderColor.BackColor = System.Drawing.Color.White
    Me.lblHeaderColor.Location = New System.Drawing.Point(-2, -1)
    Me.lblHeaderColor.Name = "lblHeaderColor"
    Me.lblHeaderColor.Size = New System.Drawing.Size(689, 118)
    Me.lblHeaderColor.TabIndex = 79
    '
    'rtxtInfo
    '
    Me.rtxtInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
    Me.rtxtInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.TableLayoutPanel1.SetColumnSpan(Me.rtxtInfo, 6)
    Me.rtxtInfo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.rtxtInfo.Font = New System.Drawing.Font("Consolas", 11.0!)
    Me.rtxtInfo.Location = New System.Drawing.Point(3, 140)
    Me.rtxtInfo.Margin = New System.Windows.Forms.Padding(3, 7, 3, 3)
    Me.rtxtInfo.Name = "rtxtInfo"
    Me.rtxtInfo.ReadOnly = True
    Me.rtxtInfo.Size = New System.Drawing.Size(656, 287)
    Me.rtxtInfo.TabIndex = 81
    Me.rtxtInfo.Text = ""
    '
    'Label1
    '
    Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(3, 46)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(67, 14)
    Me.Label1.TabIndex = 82
    Me.Label1.Text = "Installiert"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label2
    '
    Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(450, 46)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(73, 14)
    Me.Label2.TabIndex = 83
    Me.Label2.Text = "Empfohlen"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'tsVersInfo
    '
    Me.tsVersInfo.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tsVersInfo.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.tsVersInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdSkipUpdate, Me.tscmdInstallUpdate, Me.tscmdHomepage})
    Me.tsVersInfo.Location = New System.Drawing.Point(0, 0)
    Me.tsVersInfo.Name = "tsVersInfo"
    Me.tsVersInfo.Size = New System.Drawing.Size(686, 39)
    Me.tsVersInfo.TabIndex = 87
    Me.tsVersInfo.Text = "ToolStrip1"
    '
    'tscmdSkipUpdate
    '
    Me.tscmdSkipUpdate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.tscmdSkipUpdate.Image = My.Resources.ApoM_Icons.go_jump
    Me.tscmdSkipUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tscmdSkipUpdate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tscmdSkipUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tscmdSkipUpdate.Name = "tscmdSkipUpdate"
    Me.tscmdSkipUpdate.Size = New System.Drawing.Size(243, 36)
    Me.tscmdSkipUpdate.Text = "&Überspringen (Nicht Empfohlen)"
    Me.tscmdSkipUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'tscmdInstallUpdate
    '
    Me.tscmdInstallUpdate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.tscmdInstallUpdate.Image = My.Resources.ApoM_Icons.system_software_update
    Me.tscmdInstallUpdate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tscmdInstallUpdate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tscmdInstallUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tscmdInstallUpdate.Name = "tscmdInstallUpdate"
    Me.tscmdInstallUpdate.Size = New System.Drawing.Size(164, 36)
    Me.tscmdInstallUpdate.Text = "Update Installieren"
    Me.tscmdInstallUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'tscmdHomepage
    '
    Me.tscmdHomepage.Image = My.Resources.ApoM_Icons.applications_internet
    Me.tscmdHomepage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.tscmdHomepage.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
    Me.tscmdHomepage.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.tscmdHomepage.Name = "tscmdHomepage"
    Me.tscmdHomepage.Size = New System.Drawing.Size(111, 36)
    Me.tscmdHomepage.Text = "&Homepage"
    Me.tscmdHomepage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label3
    '
    Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(236, 46)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(89, 14)
    Me.Label3.TabIndex = 88
    Me.Label3.Text = "Min. benötigt"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TableLayoutPanel1
    '
    Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TableLayoutPanel1.ColumnCount = 6
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
    Me.TableLayoutPanel1.Controls.Add(Me.rtxtMobileWebsite, 0, 4)
    Me.TableLayoutPanel1.Controls.Add(Me.lblNewVersion, 5, 3)
    Me.TableLayoutPanel1.Controls.Add(Me.lblCurVersion, 1, 3)
    Me.TableLayoutPanel1.Controls.Add(Me.lblminVersion, 3, 3)
    Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 3)
    Me.TableLayoutPanel1.Controls.Add(Me.Label3, 2, 3)
    Me.TableLayoutPanel1.Controls.Add(Me.Label2, 4, 3)
    Me.TableLayoutPanel1.Controls.Add(Me.rtxtInfo, 0, 5)
    Me.TableLayoutPanel1.Controls.Add(Me.lblMessage, 0, 1)
    Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 120)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    Me.TableLayoutPanel1.RowCount = 6
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
    Me.TableLayoutPanel1.Size = New System.Drawing.Size(662, 430)
    Me.TableLayoutPanel1.TabIndex = 90
    '
    'rtxtMobileWebsite
    '
    Me.rtxtMobileWebsite.Anchor = System.Windows.Forms.AnchorStyles.None
    Me.rtxtMobileWebsite.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.TableLayoutPanel1.SetColumnSpan(Me.rtxtMobileWebsite, 6)
    Me.rtxtMobileWebsite.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.rtxtMobileWebsite.Location = New System.Drawing.Point(43, 76)
    Me.rtxtMobileWebsite.Margin = New System.Windows.Forms.Padding(10)
    Me.rtxtMobileWebsite.Name = "rtxtMobileWebsite"
    Me.rtxtMobileWebsite.ReadOnly = True
    Me.rtxtMobileWebsite.Size = New System.Drawing.Size(576, 47)
    Me.rtxtMobileWebsite.TabIndex = 92
    Me.rtxtMobileWebsite.Text = "Mobile Webseite, optimiert für Android und iPhone:" & Global.Microsoft.VisualBasic.ChrW(10) & "[URL_App_" &
    "Mobilepage]"
    '
    'lblNewVersion
    '
    Me.lblNewVersion.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.lblNewVersion.BackgroundColor = System.Drawing.Color.LightBlue
    Me.lblNewVersion.BackgroundStyle = Chronos.RoundedLabel.BackgroundType.Concav
    Me.lblNewVersion.Location = New System.Drawing.Point(529, 41)
    Me.lblNewVersion.Name = "lblNewVersion"
    Me.lblNewVersion.Radius = 10
    Me.lblNewVersion.Size = New System.Drawing.Size(130, 25)
    Me.lblNewVersion.TabIndex = 92
    Me.lblNewVersion.Text = "[NewVersion]"
    Me.lblNewVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblCurVersion
    '
    Me.lblCurVersion.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.lblCurVersion.BackgroundColor = System.Drawing.Color.LightBlue
    Me.lblCurVersion.BackgroundStyle = Chronos.RoundedLabel.BackgroundType.Concav
    Me.lblCurVersion.Location = New System.Drawing.Point(76, 41)
    Me.lblCurVersion.Name = "lblCurVersion"
    Me.lblCurVersion.Radius = 10
    Me.lblCurVersion.Size = New System.Drawing.Size(130, 25)
    Me.lblCurVersion.TabIndex = 92
    Me.lblCurVersion.Text = "[CurVersion]"
    Me.lblCurVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblminVersion
    '
    Me.lblminVersion.Anchor = System.Windows.Forms.AnchorStyles.Left
    Me.lblminVersion.BackgroundColor = System.Drawing.Color.LightBlue
    Me.lblminVersion.BackgroundStyle = Chronos.RoundedLabel.BackgroundType.Concav
    Me.lblminVersion.Location = New System.Drawing.Point(331, 41)
    Me.lblminVersion.Name = "lblminVersion"
    Me.lblminVersion.Radius = 10
    Me.lblminVersion.Size = New System.Drawing.Size(113, 25)
    Me.lblminVersion.TabIndex = 91
    Me.lblminVersion.Text = "[MinVersion]"
    Me.lblminVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'lblMessage
    '
    Me.lblMessage.AutoSize = True
    Me.lblMessage.BackgroundColor = System.Drawing.Color.DarkGray
    Me.lblMessage.BackgroundStyle = Chronos.RoundedLabel.BackgroundType.Convex
    Me.TableLayoutPanel1.SetColumnSpan(Me.lblMessage, 6)
    Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Top
    Me.lblMessage.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblMessage.Location = New System.Drawing.Point(3, 0)
    Me.lblMessage.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
    Me.lblMessage.Name = "lblMessage"
    Me.lblMessage.Padding = New System.Windows.Forms.Padding(0, 10, 0, 10)
    Me.lblMessage.Radius = 10
    Me.lblMessage.Size = New System.Drawing.Size(656, 38)
    Me.lblMessage.TabIndex = 92
    Me.lblMessage.Text = "[Message]"
    Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'rtxtDirectLink
    '
    Me.rtxtDirectLink.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.rtxtDirectLink.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.rtxtDirectLink.Location = New System.Drawing.Point(18, 86)
    Me.rtxtDirectLink.Name = "rtxtDirectLink"
    Me.rtxtDirectLink.ReadOnly = True
    Me.rtxtDirectLink.Size = New System.Drawing.Size(656, 28)
    Me.rtxtDirectLink.TabIndex = 91
    Me.rtxtDirectLink.Text = "Manueller Download unter www.product-site.example/Install_Apotimer.exe"
    '
    'frmVersionInfo
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.White
    Me.ClientSize = New System.Drawing.Size(686, 562)
    Me.Controls.Add(Me.rtxtDirectLink)
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.Controls.Add(Me.tsVersInfo)
    Me.Controls.Add(Me.lblHeadertext)
    Me.Controls.Add(Me.lblHeaderColor)
    Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
    Me.MinimizeBox = False
    Me.MinimumSize = New System.Drawing.Size(676, 230)
    Me.Name = "frmVersionInfo"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Versionsinformationen"
    Me.tsVersInfo.ResumeLayout(False)
    Me.tsVersInfo.PerformLayout()
    Me.TableLayoutPanel1.ResumeLayout(False)
    Me.TableLayoutPanel1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lblHeadertext As System.Windows.Forms.Label
  Friend WithEvents lblHeaderColor As System.Windows.Forms.Label
  Friend WithEvents rtxtInfo As System.Windows.Forms.RichTextBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents tsVersInfo As System.Windows.Forms.ToolStrip
  Friend WithEvents tscmdSkipUpdate As System.Windows.Forms.ToolStripButton
  Friend WithEvents tscmdInstallUpdate As System.Windows.Forms.ToolStripButton
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents tscmdHomepage As System.Windows.Forms.ToolStripButton
  Friend WithEvents lblminVersion As Chronos.RoundedLabel
  Friend WithEvents lblNewVersion As Chronos.RoundedLabel
  Friend WithEvents lblCurVersion As Chronos.RoundedLabel
  Friend WithEvents rtxtDirectLink As System.Windows.Forms.RichTextBox
  Friend WithEvents lblMessage As Chronos.RoundedLabel
  Friend WithEvents rtxtMobileWebsite As System.Windows.Forms.RichTextBox
End Class
