<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintmanagerReports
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintmanagerReports))
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdHelp = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdCancel = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsdpsDateWindow = New DRATEREX.DatePeriodSelectorItem()
        Me.tlpBody = New System.Windows.Forms.TableLayoutPanel()
        Me.mlUsers = New Chronos.MemberList()
        Me.pbUser = New System.Windows.Forms.ProgressBar()
        Me.lblUserProgress = New System.Windows.Forms.Label()
        Me.lblMonthProgress = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblMonthCount = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblUserCount = New System.Windows.Forms.Label()
        Me.pbMonth = New System.Windows.Forms.ProgressBar()
        Me.ckForcePDF = New System.Windows.Forms.CheckBox()
        Me.pDlg = New System.Windows.Forms.PrintDialog()
        Me.bwPrintLoop = New System.ComponentModel.BackgroundWorker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtQuellordner = New System.Windows.Forms.TextBox()
        Me.cmdEditQuellOrdner = New System.Windows.Forms.Button()
        Me.CollapseGroupBox1 = New Base.CollapseGroupBox()
        Me.lblDocsSent = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblDocsSkipped = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblDocsFound = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdSendMails = New System.Windows.Forms.Button()
        Me.tsHeader.SuspendLayout()
        Me.tlpBody.SuspendLayout()
        Me.CollapseGroupBox1.ClientArea.SuspendLayout()
        CType(Me.CollapseGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CollapseGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdHelp, Me.ToolStripSeparator2, Me.tscmdCancel, Me.tscmdPrint, Me.tslblFirmaID, Me.ToolStripSeparator1, Me.tsdpsDateWindow})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(735, 39)
        Me.tsHeader.TabIndex = 85
        Me.tsHeader.Text = "ToolStrip1"
        '
        'tscmdHelp
        '
        Me.tscmdHelp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdHelp.Image = My.Resources.ApoM_Icons.help_browser
        Me.tscmdHelp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdHelp.Name = "tscmdHelp"
        Me.tscmdHelp.Size = New System.Drawing.Size(70, 36)
        Me.tscmdHelp.Text = "&Hilfe"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdCancel
        '
        Me.tscmdCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdCancel.Image = My.Resources.ApoM_Icons.process_stop
        Me.tscmdCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdCancel.Name = "tscmdCancel"
        Me.tscmdCancel.Size = New System.Drawing.Size(110, 36)
        Me.tscmdCancel.Text = "&Abbrechen"
        Me.tscmdCancel.Visible = False
        '
        'tscmdPrint
        '
        Me.tscmdPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrint.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Size = New System.Drawing.Size(120, 36)
        Me.tscmdPrint.Text = "&Alle Drucken"
        Me.tscmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        Me.tslblFirmaID.Size = New System.Drawing.Size(48, 36)
        Me.tslblFirmaID.Text = "BNr"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tsdpsDateWindow
        '
        Me.tsdpsDateWindow.EndDateFormat = "MMM., yyyy"
        Me.tsdpsDateWindow.Image = My.Resources.ApoM_Icons.office_calendar
        Me.tsdpsDateWindow.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsdpsDateWindow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdpsDateWindow.MaxDatePeriod = 365
        Me.tsdpsDateWindow.Name = "tsdpsDateWindow"
        Me.tsdpsDateWindow.Size = New System.Drawing.Size(209, 36)
        Me.tsdpsDateWindow.Spacer = " - "
        Me.tsdpsDateWindow.StartDateFormat = "MMM., yyyy"
        Me.tsdpsDateWindow.Text = "03.11.2016 - 03.11.2016"
        '
        'tlpBody
        '
        Me.tlpBody.ColumnCount = 4
        Me.tlpBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBody.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpBody.Controls.Add(Me.mlUsers, 0, 3)
        Me.tlpBody.Controls.Add(Me.pbUser, 2, 2)
        Me.tlpBody.Controls.Add(Me.lblUserProgress, 3, 2)
        Me.tlpBody.Controls.Add(Me.lblMonthProgress, 3, 1)
        Me.tlpBody.Controls.Add(Me.Label1, 0, 1)
        Me.tlpBody.Controls.Add(Me.lblMonthCount, 1, 1)
        Me.tlpBody.Controls.Add(Me.Label2, 0, 2)
        Me.tlpBody.Controls.Add(Me.lblUserCount, 1, 2)
        Me.tlpBody.Controls.Add(Me.pbMonth, 2, 1)
        Me.tlpBody.Controls.Add(Me.ckForcePDF, 2, 0)
        Me.tlpBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpBody.Location = New System.Drawing.Point(3, 69)
        Me.tlpBody.Name = "tlpBody"
        Me.tlpBody.RowCount = 4
        Me.tlpBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpBody.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpBody.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpBody.Size = New System.Drawing.Size(735, 349)
        Me.tlpBody.TabIndex = 86
        '
        'mlUsers
        '
        Me.mlUsers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpBody.SetColumnSpan(Me.mlUsers, 4)
        Me.mlUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mlUsers.FilterByRight = 0
        Me.mlUsers.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mlUsers.Headertext = "Mitarbeiter"
        Me.mlUsers.Location = New System.Drawing.Point(0, 72)
        Me.mlUsers.Margin = New System.Windows.Forms.Padding(0)
        Me.mlUsers.Name = "mlUsers"
        Me.mlUsers.Size = New System.Drawing.Size(735, 277)
        Me.mlUsers.TabIndex = 93
        '
        'pbUser
        '
        Me.pbUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pbUser.Location = New System.Drawing.Point(226, 51)
        Me.pbUser.Name = "pbUser"
        Me.pbUser.Size = New System.Drawing.Size(428, 18)
        Me.pbUser.TabIndex = 95
        Me.pbUser.Visible = False
        '
        'lblUserProgress
        '
        Me.lblUserProgress.AutoSize = True
        Me.lblUserProgress.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblUserProgress.Location = New System.Drawing.Point(660, 51)
        Me.lblUserProgress.Margin = New System.Windows.Forms.Padding(3)
        Me.lblUserProgress.MinimumSize = New System.Drawing.Size(50, 0)
        Me.lblUserProgress.Name = "lblUserProgress"
        Me.lblUserProgress.Padding = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblUserProgress.Size = New System.Drawing.Size(72, 18)
        Me.lblUserProgress.TabIndex = 91
        Me.lblUserProgress.Text = "99 von 99"
        Me.lblUserProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblUserProgress.Visible = False
        '
        'lblMonthProgress
        '
        Me.lblMonthProgress.AutoSize = True
        Me.lblMonthProgress.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMonthProgress.Location = New System.Drawing.Point(660, 27)
        Me.lblMonthProgress.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMonthProgress.MinimumSize = New System.Drawing.Size(50, 0)
        Me.lblMonthProgress.Name = "lblMonthProgress"
        Me.lblMonthProgress.Padding = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblMonthProgress.Size = New System.Drawing.Size(72, 18)
        Me.lblMonthProgress.TabIndex = 90
        Me.lblMonthProgress.Text = "99 von 99"
        Me.lblMonthProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMonthProgress.Visible = False
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 29)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 14)
        Me.Label1.TabIndex = 90
        Me.Label1.Text = "Ausgewählte Monate"
        '
        'lblMonthCount
        '
        Me.lblMonthCount.AutoSize = True
        Me.lblMonthCount.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMonthCount.Location = New System.Drawing.Point(170, 27)
        Me.lblMonthCount.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMonthCount.MinimumSize = New System.Drawing.Size(50, 0)
        Me.lblMonthCount.Name = "lblMonthCount"
        Me.lblMonthCount.Padding = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblMonthCount.Size = New System.Drawing.Size(50, 18)
        Me.lblMonthCount.TabIndex = 89
        Me.lblMonthCount.Text = "99"
        Me.lblMonthCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 53)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(161, 14)
        Me.Label2.TabIndex = 91
        Me.Label2.Text = "Ausgewählte Mitarbeiter"
        '
        'lblUserCount
        '
        Me.lblUserCount.AutoSize = True
        Me.lblUserCount.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblUserCount.Location = New System.Drawing.Point(170, 51)
        Me.lblUserCount.Margin = New System.Windows.Forms.Padding(3)
        Me.lblUserCount.MinimumSize = New System.Drawing.Size(50, 0)
        Me.lblUserCount.Name = "lblUserCount"
        Me.lblUserCount.Padding = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblUserCount.Size = New System.Drawing.Size(50, 18)
        Me.lblUserCount.TabIndex = 92
        Me.lblUserCount.Text = "99"
        Me.lblUserCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbMonth
        '
        Me.pbMonth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pbMonth.Location = New System.Drawing.Point(226, 27)
        Me.pbMonth.Name = "pbMonth"
        Me.pbMonth.Size = New System.Drawing.Size(428, 18)
        Me.pbMonth.TabIndex = 94
        Me.pbMonth.Visible = False
        '
        'ckForcePDF
        '
        Me.ckForcePDF.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.ckForcePDF.AutoSize = True
        Me.tlpBody.SetColumnSpan(Me.ckForcePDF, 2)
        Me.ckForcePDF.Location = New System.Drawing.Point(520, 3)
        Me.ckForcePDF.Name = "ckForcePDF"
        Me.ckForcePDF.Size = New System.Drawing.Size(212, 18)
        Me.ckForcePDF.TabIndex = 96
        Me.ckForcePDF.Text = "Ausdruck als Datei erzwingen"
        Me.ckForcePDF.UseVisualStyleBackColor = True
        '
        'pDlg
        '
        Me.pDlg.UseEXDialog = True
        '
        'bwPrintLoop
        '
        Me.bwPrintLoop.WorkerReportsProgress = True
        Me.bwPrintLoop.WorkerSupportsCancellation = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 14)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Quellordner"
        '
        'txtQuellordner
        '
        Me.txtQuellordner.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuellordner.Location = New System.Drawing.Point(94, 6)
        Me.txtQuellordner.Name = "txtQuellordner"
        Me.txtQuellordner.ReadOnly = True
        Me.txtQuellordner.Size = New System.Drawing.Size(591, 22)
        Me.txtQuellordner.TabIndex = 2
        '
        'cmdEditQuellOrdner
        '
        Me.cmdEditQuellOrdner.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEditQuellOrdner.Location = New System.Drawing.Point(691, 5)
        Me.cmdEditQuellOrdner.Name = "cmdEditQuellOrdner"
        Me.cmdEditQuellOrdner.Size = New System.Drawing.Size(33, 24)
        Me.cmdEditQuellOrdner.TabIndex = 3
        Me.cmdEditQuellOrdner.Text = "..."
        Me.cmdEditQuellOrdner.UseVisualStyleBackColor = True
        '
        'CollapseGroupBox1
        '
        Me.CollapseGroupBox1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CollapseGroupBox1.BorderSize = New System.Windows.Forms.Padding(2)
        '
        'CollapseGroupBox1.ClientArea
        '
        Me.CollapseGroupBox1.ClientArea.AutoScroll = True
        Me.CollapseGroupBox1.ClientArea.Controls.Add(Me.lblDocsSent)
        Me.CollapseGroupBox1.ClientArea.Controls.Add(Me.Label9)
        Me.CollapseGroupBox1.ClientArea.Controls.Add(Me.lblDocsSkipped)
        Me.CollapseGroupBox1.ClientArea.Controls.Add(Me.Label6)
        Me.CollapseGroupBox1.ClientArea.Controls.Add(Me.lblDocsFound)
        Me.CollapseGroupBox1.ClientArea.Controls.Add(Me.Label3)
        Me.CollapseGroupBox1.ClientArea.Controls.Add(Me.cmdSendMails)
        Me.CollapseGroupBox1.ClientArea.Controls.Add(Me.cmdEditQuellOrdner)
        Me.CollapseGroupBox1.ClientArea.Controls.Add(Me.Label4)
        Me.CollapseGroupBox1.ClientArea.Controls.Add(Me.txtQuellordner)
        Me.CollapseGroupBox1.ClientArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CollapseGroupBox1.ClientArea.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.CollapseGroupBox1.ClientArea.Location = New System.Drawing.Point(2, 22)
        Me.CollapseGroupBox1.ClientArea.Margin = New System.Windows.Forms.Padding(0)
        Me.CollapseGroupBox1.ClientArea.Name = "ClientArea"
        Me.CollapseGroupBox1.ClientArea.Size = New System.Drawing.Size(731, 79)
        Me.CollapseGroupBox1.ClientArea.TabIndex = 1
        Me.CollapseGroupBox1.Collapsed = False
        Me.CollapseGroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.CollapseGroupBox1.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.CollapseGroupBox1.Location = New System.Drawing.Point(3, 315)
        Me.CollapseGroupBox1.Name = "CollapseGroupBox1"
        Me.CollapseGroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.CollapseGroupBox1.Size = New System.Drawing.Size(735, 103)
        Me.CollapseGroupBox1.TabIndex = 88
        Me.CollapseGroupBox1.Title = "Dokumente als Email senden"
        Me.CollapseGroupBox1.TitleFont = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'lblDocsSent
        '
        Me.lblDocsSent.AutoSize = True
        Me.lblDocsSent.Location = New System.Drawing.Point(423, 33)
        Me.lblDocsSent.Name = "lblDocsSent"
        Me.lblDocsSent.Size = New System.Drawing.Size(12, 14)
        Me.lblDocsSent.TabIndex = 10
        Me.lblDocsSent.Text = "-"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(250, 33)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(116, 14)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Davon gesendet:"
        '
        'lblDocsSkipped
        '
        Me.lblDocsSkipped.AutoSize = True
        Me.lblDocsSkipped.Location = New System.Drawing.Point(423, 57)
        Me.lblDocsSkipped.Name = "lblDocsSkipped"
        Me.lblDocsSkipped.Size = New System.Drawing.Size(12, 14)
        Me.lblDocsSkipped.TabIndex = 8
        Me.lblDocsSkipped.Text = "-"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(250, 57)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(145, 14)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Davon übersprungen:"
        '
        'lblDocsFound
        '
        Me.lblDocsFound.AutoSize = True
        Me.lblDocsFound.Location = New System.Drawing.Point(180, 34)
        Me.lblDocsFound.Name = "lblDocsFound"
        Me.lblDocsFound.Size = New System.Drawing.Size(15, 14)
        Me.lblDocsFound.TabIndex = 6
        Me.lblDocsFound.Text = "0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(7, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(148, 14)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Dokumente gefunden:"
        '
        'cmdSendMails
        '
        Me.cmdSendMails.Location = New System.Drawing.Point(463, 34)
        Me.cmdSendMails.Name = "cmdSendMails"
        Me.cmdSendMails.Size = New System.Drawing.Size(193, 38)
        Me.cmdSendMails.TabIndex = 4
        Me.cmdSendMails.Text = "Email(s) senden"
        Me.cmdSendMails.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdSendMails.UseVisualStyleBackColor = True
        '
        'frmPrintmanagerReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(741, 421)
        Me.Controls.Add(Me.CollapseGroupBox1)
        Me.Controls.Add(Me.tlpBody)
        Me.Controls.Add(Me.tsHeader)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Resizable
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.printer
        Me.MaximizeBox = True
        Me.Name = "frmPrintmanagerReports"
        Me.Text = "Druckmanager: Monatszettel"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.tlpBody, 0)
        Me.Controls.SetChildIndex(Me.CollapseGroupBox1, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.tlpBody.ResumeLayout(False)
        Me.tlpBody.PerformLayout()
        Me.CollapseGroupBox1.ClientArea.ResumeLayout(False)
        Me.CollapseGroupBox1.ClientArea.PerformLayout()
        CType(Me.CollapseGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CollapseGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHeader As ToolStrip
    Friend WithEvents tscmdPrint As ToolStripButton
    Friend WithEvents tslblFirmaID As ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsdpsDateWindow As DRATEREX.DatePeriodSelectorItem
    Friend WithEvents tlpBody As TableLayoutPanel
    Friend WithEvents lblMonthCount As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblUserCount As Label
    Friend WithEvents mlUsers As MemberList
    Friend WithEvents tscmdCancel As ToolStripButton
    Friend WithEvents pDlg As PrintDialog
    Friend WithEvents pbUser As ProgressBar
    Friend WithEvents lblUserProgress As Label
    Friend WithEvents lblMonthProgress As Label
    Friend WithEvents pbMonth As ProgressBar
    Friend WithEvents bwPrintLoop As System.ComponentModel.BackgroundWorker
    Friend WithEvents tscmdHelp As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents cmdEditQuellOrdner As Button
    Friend WithEvents txtQuellordner As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents CollapseGroupBox1 As Base.CollapseGroupBox
    Friend WithEvents lblDocsSent As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents lblDocsSkipped As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lblDocsFound As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents cmdSendMails As Button
    Friend WithEvents ckForcePDF As CheckBox
End Class
