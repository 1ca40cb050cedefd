<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalSync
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalSync))
        Me.tsHead = New System.Windows.Forms.ToolStrip()
        Me.tscmdCopyLink = New System.Windows.Forms.ToolStripButton()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdCreateLink = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdDoku = New System.Windows.Forms.ToolStripButton()
        Me.llblLink = New System.Windows.Forms.LinkLabel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.lblCopyHint = New System.Windows.Forms.Label()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tsHead.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHead
        '
        Me.tsHead.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdCopyLink, Me.tslblUsername, Me.tscmdCreateLink, Me.ToolStripSeparator1, Me.tscmdDoku})
        Me.tsHead.Location = New System.Drawing.Point(3, 30)
        Me.tsHead.Name = "tsHead"
        Me.tsHead.Size = New System.Drawing.Size(745, 39)
        Me.tsHead.TabIndex = 88
        Me.tsHead.Text = "ToolStrip1"
        '
        'tscmdCopyLink
        '
        Me.tscmdCopyLink.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdCopyLink.Image = My.Resources.ApoM_Icons.edit_copy
        Me.tscmdCopyLink.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdCopyLink.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdCopyLink.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdCopyLink.Name = "tscmdCopyLink"
        Me.tscmdCopyLink.Size = New System.Drawing.Size(127, 36)
        Me.tscmdCopyLink.Text = "&Link kopieren"
        Me.tscmdCopyLink.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(96, 36)
        Me.tslblUsername.Text = "Mitarbeiter"
        '
        'tscmdCreateLink
        '
        Me.tscmdCreateLink.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdCreateLink.Image = My.Resources.ApoM_Icons.list_add
        Me.tscmdCreateLink.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdCreateLink.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdCreateLink.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdCreateLink.Name = "tscmdCreateLink"
        Me.tscmdCreateLink.Size = New System.Drawing.Size(172, 36)
        Me.tscmdCreateLink.Text = "&Neuen Link erstellen"
        Me.tscmdCreateLink.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdDoku
        '
        Me.tscmdDoku.Image = My.Resources.ApoM_Icons.applications_internet
        Me.tscmdDoku.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdDoku.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdDoku.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDoku.Name = "tscmdDoku"
        Me.tscmdDoku.Size = New System.Drawing.Size(102, 36)
        Me.tscmdDoku.Text = "&Anleitung"
        Me.tscmdDoku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'llblLink
        '
        Me.llblLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llblLink.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.llblLink, 6)
        Me.llblLink.Font = New System.Drawing.Font("Verdana", 13.0!)
        Me.llblLink.Location = New System.Drawing.Point(3, 138)
        Me.llblLink.Margin = New System.Windows.Forms.Padding(3, 15, 3, 0)
        Me.llblLink.Name = "llblLink"
        Me.llblLink.Size = New System.Drawing.Size(739, 22)
        Me.llblLink.TabIndex = 91
        Me.llblLink.TabStop = True
        Me.llblLink.Text = "https://scripts.example/ical.php?t=12345123451234512345123451234512"
        Me.llblLink.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox5, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox8, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox9, 5, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox2, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox3, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.llblLink, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCopyHint, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox6, 5, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox4, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox7, 5, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 2, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 69)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(745, 223)
        Me.TableLayoutPanel1.TabIndex = 93
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.PictureBox5.Location = New System.Drawing.Point(137, 104)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox5.TabIndex = 105
        Me.PictureBox5.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.PictureBox8.Location = New System.Drawing.Point(306, 104)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox8.TabIndex = 106
        Me.PictureBox8.TabStop = False
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.PictureBox9.Location = New System.Drawing.Point(515, 104)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox9.TabIndex = 107
        Me.PictureBox9.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.PictureBox2.Location = New System.Drawing.Point(306, 60)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 103
        Me.PictureBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label2, 6)
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(614, 42)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Mithilfe dieses Moduls können Ihre Dienstzeiten in einen Kalender Ihrer Wahl expo" &
    "rtiert werden." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Einige häufig genutzte Kalender, die das iCal-Format unterstü" &
    "tzen, sind:"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.PictureBox1.Location = New System.Drawing.Point(137, 60)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 102
        Me.PictureBox1.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.PictureBox3.Location = New System.Drawing.Point(137, 82)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox3.TabIndex = 104
        Me.PictureBox3.TabStop = False
        '
        'lblCopyHint
        '
        Me.lblCopyHint.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCopyHint.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblCopyHint, 6)
        Me.lblCopyHint.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyHint.Location = New System.Drawing.Point(3, 160)
        Me.lblCopyHint.Name = "lblCopyHint"
        Me.lblCopyHint.Size = New System.Drawing.Size(739, 28)
        Me.lblCopyHint.TabIndex = 92
        Me.lblCopyHint.Text = "Verwenden Sie diesen Link, um Ihre Dienstzeiten in den Kalender Ihrer Wahl einzuf" &
    "ügen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Link anklicken, um in die " &
    "Zwischenablage zu kopieren)"
        Me.lblCopyHint.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblCopyHint.Visible = False
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.PictureBox6.Location = New System.Drawing.Point(515, 82)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox6.TabIndex = 107
        Me.PictureBox6.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.PictureBox4.Location = New System.Drawing.Point(306, 82)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox4.TabIndex = 105
        Me.PictureBox4.TabStop = False
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.PictureBox7.Location = New System.Drawing.Point(515, 60)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox7.TabIndex = 104
        Me.PictureBox7.TabStop = False
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(343, 105)
        Me.Label9.Margin = New System.Windows.Forms.Padding(18, 0, 3, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(125, 14)
        Me.Label9.TabIndex = 100
        Me.Label9.Text = "Windows Kalender"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(18, 61)
        Me.Label6.Margin = New System.Windows.Forms.Padding(18, 0, 3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(111, 14)
        Me.Label6.TabIndex = 97
        Me.Label6.Text = "Google Kalender"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 83)
        Me.Label3.Margin = New System.Windows.Forms.Padding(18, 0, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 14)
        Me.Label3.TabIndex = 94
        Me.Label3.Text = "iOS Kalender"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 105)
        Me.Label1.Margin = New System.Windows.Forms.Padding(18, 0, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 14)
        Me.Label1.TabIndex = 96
        Me.Label1.Text = "Mac OS Kalender"
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(343, 61)
        Me.Label10.Margin = New System.Windows.Forms.Padding(18, 0, 3, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(152, 14)
        Me.Label10.TabIndex = 101
        Me.Label10.Text = "Microsoft Live Kalender"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(174, 61)
        Me.Label7.Margin = New System.Windows.Forms.Padding(18, 0, 3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 14)
        Me.Label7.TabIndex = 96
        Me.Label7.Text = "Thunderbird"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(343, 83)
        Me.Label8.Margin = New System.Windows.Forms.Padding(18, 0, 3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(166, 14)
        Me.Label8.TabIndex = 99
        Me.Label8.Text = "Microsoft Works Kalender"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(174, 105)
        Me.Label5.Margin = New System.Windows.Forms.Padding(18, 0, 3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(126, 14)
        Me.Label5.TabIndex = 96
        Me.Label5.Text = "Facebook Kalender"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(174, 83)
        Me.Label4.Margin = New System.Windows.Forms.Padding(18, 0, 3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(116, 14)
        Me.Label4.TabIndex = 95
        Me.Label4.Text = "Microsoft Outlook"
        '
        'frmCalSync
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(751, 295)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.tsHead)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.office_calendar
        Me.Name = "frmCalSync"
        Me.Text = "Dienstzeiten synchronisieren"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHead, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.tsHead.ResumeLayout(False)
        Me.tsHead.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsHead As ToolStrip
    Friend WithEvents tscmdCopyLink As ToolStripButton
    Friend WithEvents tslblUsername As ToolStripLabel
    Friend WithEvents tscmdCreateLink As ToolStripButton
    Friend WithEvents llblLink As LinkLabel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label4 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents PictureBox7 As PictureBox
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents lblCopyHint As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents PictureBox8 As PictureBox
    Friend WithEvents PictureBox9 As PictureBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tscmdDoku As ToolStripButton
End Class
