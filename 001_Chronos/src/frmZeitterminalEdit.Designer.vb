<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZeitterminalEdit
    Inherits ATFormEx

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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmZeitterminalEdit))
        Me.dgEditTerminal = New System.Windows.Forms.DataGridView()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cIstzeit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLZ50 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLZ75 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cLZ100 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKommt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGeht = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBeginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEnde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTaetigkeitID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTaetigkeitFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGrundID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGrund = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cUpdated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDel = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ssFehler = New System.Windows.Forms.StatusStrip()
        Me.tsErrormessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblIsGleitzeit = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tFehler = New System.Windows.Forms.Timer(Me.components)
        Me.lblSumDiff = New System.Windows.Forms.Label()
        Me.lblLabelDiff = New System.Windows.Forms.Label()
        Me.lblSumIst = New System.Windows.Forms.Label()
        Me.lblSumSoll = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tsHead = New System.Windows.Forms.ToolStrip()
        Me.tscmdCancel = New System.Windows.Forms.ToolStripButton()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdSave = New System.Windows.Forms.ToolStripButton()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.tsmiOptionen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miLZ_Visible = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickCloseOnSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickCompGrpTasks = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSplitAdmin = New System.Windows.Forms.ToolStripSeparator()
        Me.miAdminDesc = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDEBUG = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdDayBack = New System.Windows.Forms.ToolStripButton()
        Me.tsdtpDate = New DRATEREX.DateSelectorItem()
        Me.cmdDayForward = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblIST = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbTaetigkeit = New System.Windows.Forms.ComboBox()
        Me.cbGrund = New System.Windows.Forms.ComboBox()
        Me.cbGrundFullDay = New System.Windows.Forms.ComboBox()
        Me.txtEnde = New System.Windows.Forms.TextBox()
        Me.lblGrundFullDay = New System.Windows.Forms.Label()
        Me.txtBeginn = New System.Windows.Forms.TextBox()
        Me.lblKV = New System.Windows.Forms.Label()
        Me.lblKVitem = New System.Windows.Forms.Label()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpDetails = New System.Windows.Forms.TableLayoutPanel()
        Me.lblNDDesc = New System.Windows.Forms.Label()
        Me.lblND = New System.Windows.Forms.Label()
        Me.lblTagessollDesc = New System.Windows.Forms.Label()
        Me.lblTurnusabweichungDesc = New System.Windows.Forms.Label()
        Me.tsDetails = New System.Windows.Forms.ToolStrip()
        Me.tscmdUpdate = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdNewLine = New System.Windows.Forms.ToolStripButton()
        Me.ckWholeDay = New System.Windows.Forms.CheckBox()
        Me.lblTagessoll = New System.Windows.Forms.Label()
        Me.lblTurnusabweichung = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.dgEditTerminal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssFehler.SuspendLayout()
        Me.tsHead.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        Me.tlpDetails.SuspendLayout()
        Me.tsDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgEditTerminal
        '
        Me.dgEditTerminal.AllowUserToAddRows = False
        Me.dgEditTerminal.AllowUserToDeleteRows = False
        Me.dgEditTerminal.AllowUserToResizeRows = False
        Me.dgEditTerminal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgEditTerminal.BackgroundColor = System.Drawing.Color.AliceBlue
        Me.dgEditTerminal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgEditTerminal.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cUID, Me.cIstzeit, Me.cLZ50, Me.cLZ75, Me.cLZ100, Me.cKommt, Me.cGeht, Me.cBeginn, Me.cEnde, Me.cTaetigkeitID, Me.cTaetigkeitFull, Me.cGrundID, Me.cGrund, Me.cUpdated, Me.cDel})
        Me.tlpMain.SetColumnSpan(Me.dgEditTerminal, 10)
        Me.dgEditTerminal.Location = New System.Drawing.Point(5, 57)
        Me.dgEditTerminal.Margin = New System.Windows.Forms.Padding(0, 3, 0, 5)
        Me.dgEditTerminal.MultiSelect = False
        Me.dgEditTerminal.Name = "dgEditTerminal"
        Me.dgEditTerminal.ReadOnly = True
        Me.dgEditTerminal.RowHeadersWidth = 25
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.dgEditTerminal.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgEditTerminal.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgEditTerminal.Size = New System.Drawing.Size(677, 90)
        Me.dgEditTerminal.TabIndex = 43
        '
        'cID
        '
        Me.cID.HeaderText = "[h]ID"
        Me.cID.Name = "cID"
        Me.cID.ReadOnly = True
        Me.cID.Visible = False
        Me.cID.Width = 64
        '
        'cUID
        '
        Me.cUID.HeaderText = "[h]UID"
        Me.cUID.Name = "cUID"
        Me.cUID.ReadOnly = True
        Me.cUID.Visible = False
        Me.cUID.Width = 73
        '
        'cIstzeit
        '
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.cIstzeit.DefaultCellStyle = DataGridViewCellStyle2
        Me.cIstzeit.HeaderText = "IST (h)"
        Me.cIstzeit.Name = "cIstzeit"
        Me.cIstzeit.ReadOnly = True
        Me.cIstzeit.Width = 74
        '
        'cLZ50
        '
        DataGridViewCellStyle3.Format = "F2"
        Me.cLZ50.DefaultCellStyle = DataGridViewCellStyle3
        Me.cLZ50.HeaderText = "LZ50"
        Me.cLZ50.Name = "cLZ50"
        Me.cLZ50.ReadOnly = True
        Me.cLZ50.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cLZ50.Visible = False
        Me.cLZ50.Width = 63
        '
        'cLZ75
        '
        DataGridViewCellStyle4.Format = "F2"
        Me.cLZ75.DefaultCellStyle = DataGridViewCellStyle4
        Me.cLZ75.HeaderText = "LZ75"
        Me.cLZ75.Name = "cLZ75"
        Me.cLZ75.ReadOnly = True
        Me.cLZ75.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cLZ75.Visible = False
        Me.cLZ75.Width = 63
        '
        'cLZ100
        '
        DataGridViewCellStyle5.Format = "F2"
        Me.cLZ100.DefaultCellStyle = DataGridViewCellStyle5
        Me.cLZ100.HeaderText = "LZ100"
        Me.cLZ100.Name = "cLZ100"
        Me.cLZ100.ReadOnly = True
        Me.cLZ100.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cLZ100.Visible = False
        Me.cLZ100.Width = 71
        '
        'cKommt
        '
        Me.cKommt.HeaderText = "Kommt"
        Me.cKommt.MinimumWidth = 30
        Me.cKommt.Name = "cKommt"
        Me.cKommt.ReadOnly = True
        Me.cKommt.Width = 75
        '
        'cGeht
        '
        Me.cGeht.HeaderText = "Geht"
        Me.cGeht.MinimumWidth = 30
        Me.cGeht.Name = "cGeht"
        Me.cGeht.ReadOnly = True
        Me.cGeht.Width = 75
        '
        'cBeginn
        '
        Me.cBeginn.HeaderText = "Beginn"
        Me.cBeginn.MinimumWidth = 30
        Me.cBeginn.Name = "cBeginn"
        Me.cBeginn.ReadOnly = True
        Me.cBeginn.Width = 75
        '
        'cEnde
        '
        Me.cEnde.HeaderText = "Ende"
        Me.cEnde.MinimumWidth = 30
        Me.cEnde.Name = "cEnde"
        Me.cEnde.ReadOnly = True
        Me.cEnde.Width = 64
        '
        'cTaetigkeitID
        '
        Me.cTaetigkeitID.HeaderText = "[h]TaetigkeitID"
        Me.cTaetigkeitID.Name = "cTaetigkeitID"
        Me.cTaetigkeitID.ReadOnly = True
        Me.cTaetigkeitID.Visible = False
        Me.cTaetigkeitID.Width = 126
        '
        'cTaetigkeitFull
        '
        Me.cTaetigkeitFull.HeaderText = "Tätigkeit"
        Me.cTaetigkeitFull.MinimumWidth = 30
        Me.cTaetigkeitFull.Name = "cTaetigkeitFull"
        Me.cTaetigkeitFull.ReadOnly = True
        Me.cTaetigkeitFull.Width = 86
        '
        'cGrundID
        '
        Me.cGrundID.HeaderText = "[h]GrundID"
        Me.cGrundID.Name = "cGrundID"
        Me.cGrundID.ReadOnly = True
        Me.cGrundID.Visible = False
        Me.cGrundID.Width = 102
        '
        'cGrund
        '
        Me.cGrund.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cGrund.HeaderText = "Abw. Grund"
        Me.cGrund.MinimumWidth = 30
        Me.cGrund.Name = "cGrund"
        Me.cGrund.ReadOnly = True
        '
        'cUpdated
        '
        Me.cUpdated.HeaderText = "[h]Updated"
        Me.cUpdated.Name = "cUpdated"
        Me.cUpdated.ReadOnly = True
        Me.cUpdated.Visible = False
        Me.cUpdated.Width = 104
        '
        'cDel
        '
        Me.cDel.HeaderText = ""
        Me.cDel.Name = "cDel"
        Me.cDel.ReadOnly = True
        Me.cDel.Text = "Löschen"
        Me.cDel.UseColumnTextForButtonValue = True
        Me.cDel.Width = 5
        '
        'ssFehler
        '
        Me.ssFehler.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssFehler.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ssFehler.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsErrormessage, Me.tslblIsGleitzeit})
        Me.ssFehler.Location = New System.Drawing.Point(3, 318)
        Me.ssFehler.Name = "ssFehler"
        Me.ssFehler.Size = New System.Drawing.Size(727, 25)
        Me.ssFehler.SizingGrip = False
        Me.ssFehler.TabIndex = 69
        Me.ssFehler.Text = "StatusStrip1"
        '
        'tsErrormessage
        '
        Me.tsErrormessage.Font = New System.Drawing.Font("Verdana", 11.0!)
        Me.tsErrormessage.ForeColor = System.Drawing.Color.Red
        Me.tsErrormessage.Name = "tsErrormessage"
        Me.tsErrormessage.Size = New System.Drawing.Size(565, 20)
        Me.tsErrormessage.Spring = True
        Me.tsErrormessage.Text = "Fehlermeldungen"
        Me.tsErrormessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tslblIsGleitzeit
        '
        Me.tslblIsGleitzeit.Image = My.Resources.ApoM_Icons.cancel
        Me.tslblIsGleitzeit.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tslblIsGleitzeit.Name = "tslblIsGleitzeit"
        Me.tslblIsGleitzeit.Size = New System.Drawing.Size(147, 20)
        Me.tslblIsGleitzeit.Text = "Gleitzeitberechtigt:"
        Me.tslblIsGleitzeit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tslblIsGleitzeit.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'tFehler
        '
        Me.tFehler.Enabled = True
        Me.tFehler.Interval = 3000
        '
        'lblSumDiff
        '
        Me.lblSumDiff.AutoSize = True
        Me.lblSumDiff.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSumDiff.Location = New System.Drawing.Point(72, 228)
        Me.lblSumDiff.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSumDiff.Name = "lblSumDiff"
        Me.lblSumDiff.Padding = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblSumDiff.Size = New System.Drawing.Size(37, 18)
        Me.lblSumDiff.TabIndex = 74
        Me.lblSumDiff.Text = "0,00"
        Me.lblSumDiff.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLabelDiff
        '
        Me.lblLabelDiff.AutoSize = True
        Me.lblLabelDiff.Location = New System.Drawing.Point(5, 228)
        Me.lblLabelDiff.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.lblLabelDiff.Name = "lblLabelDiff"
        Me.lblLabelDiff.Padding = New System.Windows.Forms.Padding(0, 2, 1, 2)
        Me.lblLabelDiff.Size = New System.Drawing.Size(59, 18)
        Me.lblLabelDiff.TabIndex = 75
        Me.lblLabelDiff.Text = "Sum Diff"
        Me.lblLabelDiff.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSumIst
        '
        Me.lblSumIst.AutoSize = True
        Me.lblSumIst.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSumIst.Location = New System.Drawing.Point(72, 204)
        Me.lblSumIst.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSumIst.Name = "lblSumIst"
        Me.lblSumIst.Padding = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblSumIst.Size = New System.Drawing.Size(37, 18)
        Me.lblSumIst.TabIndex = 72
        Me.lblSumIst.Text = "0,00"
        Me.lblSumIst.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumSoll
        '
        Me.lblSumSoll.AutoSize = True
        Me.lblSumSoll.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSumSoll.Location = New System.Drawing.Point(72, 180)
        Me.lblSumSoll.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSumSoll.Name = "lblSumSoll"
        Me.lblSumSoll.Padding = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblSumSoll.Size = New System.Drawing.Size(37, 18)
        Me.lblSumSoll.TabIndex = 71
        Me.lblSumSoll.Text = "0,00"
        Me.lblSumSoll.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 180)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(0, 2, 1, 2)
        Me.Label6.Size = New System.Drawing.Size(61, 18)
        Me.Label6.TabIndex = 71
        Me.Label6.Text = "Sum Soll"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 204)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New System.Windows.Forms.Padding(0, 2, 1, 2)
        Me.Label9.Size = New System.Drawing.Size(56, 18)
        Me.Label9.TabIndex = 73
        Me.Label9.Text = "Sum Ist"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsHead
        '
        Me.tsHead.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdCancel, Me.tscmdRefresh, Me.ToolStripSeparator2, Me.tscmdSave, Me.tslblUsername, Me.tsmiOptionen, Me.ToolStripSeparator1, Me.cmdDayBack, Me.tsdtpDate, Me.cmdDayForward})
        Me.tsHead.Location = New System.Drawing.Point(3, 30)
        Me.tsHead.Name = "tsHead"
        Me.tsHead.Size = New System.Drawing.Size(727, 39)
        Me.tsHead.TabIndex = 85
        Me.tsHead.Text = "ToolStrip1"
        '
        'tscmdCancel
        '
        Me.tscmdCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdCancel.Image = My.Resources.ApoM_Icons.system_log_out
        Me.tscmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdCancel.Name = "tscmdCancel"
        Me.tscmdCancel.Size = New System.Drawing.Size(102, 36)
        Me.tscmdCancel.Text = "&Schließen"
        Me.tscmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tscmdCancel.Visible = False
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.edit_undo
        Me.tscmdRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Size = New System.Drawing.Size(115, 36)
        Me.tscmdRefresh.Text = "&Rückgängig"
        Me.tscmdRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdSave
        '
        Me.tscmdSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdSave.Image = My.Resources.ApoM_Icons.document_save
        Me.tscmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdSave.Name = "tscmdSave"
        Me.tscmdSave.Size = New System.Drawing.Size(105, 36)
        Me.tscmdSave.Text = "&Speichern"
        Me.tscmdSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(95, 36)
        Me.tslblUsername.Text = "Will Smith"
        '
        'tsmiOptionen
        '
        Me.tsmiOptionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miLZ_Visible, Me.mickCloseOnSave, Me.mickCompGrpTasks, Me.miSplitAdmin, Me.miAdminDesc, Me.tsmiDEBUG})
        Me.tsmiOptionen.Image = My.Resources.ApoM_Icons.emblem_system
        Me.tsmiOptionen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmiOptionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiOptionen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiOptionen.Name = "tsmiOptionen"
        Me.tsmiOptionen.Size = New System.Drawing.Size(45, 36)
        Me.tsmiOptionen.Text = "&Optionen"
        Me.tsmiOptionen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.mickCloseOnSave.CheckOnClick = True
        Me.mickCloseOnSave.Name = "mickCloseOnSave"
        Me.mickCloseOnSave.Size = New System.Drawing.Size(344, 22)
        Me.mickCloseOnSave.Text = "&Nach Speichern Fenster schließen"
        '
        'mickCompGrpTasks
        '
        Me.mickCompGrpTasks.CheckOnClick = True
        Me.mickCompGrpTasks.Name = "mickCompGrpTasks"
        Me.mickCompGrpTasks.Size = New System.Drawing.Size(344, 22)
        Me.mickCompGrpTasks.Text = "Apothekenübergreifende Tätigkeiten laden"
        '
        'miSplitAdmin
        '
        Me.miSplitAdmin.Name = "miSplitAdmin"
        Me.miSplitAdmin.Size = New System.Drawing.Size(341, 6)
        '
        'miAdminDesc
        '
        Me.miAdminDesc.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.miAdminDesc.Name = "miAdminDesc"
        Me.miAdminDesc.Size = New System.Drawing.Size(344, 22)
        Me.miAdminDesc.Text = "Adminsettings"
        '
        'tsmiDEBUG
        '
        Me.tsmiDEBUG.CheckOnClick = True
        Me.tsmiDEBUG.Name = "tsmiDEBUG"
        Me.tsmiDEBUG.Size = New System.Drawing.Size(344, 22)
        Me.tsmiDEBUG.Text = "show [h]-cols"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'cmdDayBack
        '
        Me.cmdDayBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDayBack.Image = My.Resources.ApoM_Icons.go_previous
        Me.cmdDayBack.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdDayBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDayBack.Name = "cmdDayBack"
        Me.cmdDayBack.Size = New System.Drawing.Size(36, 36)
        Me.cmdDayBack.Text = "Zurückblättern"
        '
        'tsdtpDate
        '
        Me.tsdtpDate.DateFormat = "ddd, dd.MM.yyyy"
        Me.tsdtpDate.Font = New System.Drawing.Font("Verdana", 12.0!)
        Me.tsdtpDate.Image = My.Resources.ApoM_Icons.office_calendar
        Me.tsdtpDate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsdtpDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdtpDate.Name = "tsdtpDate"
        Me.tsdtpDate.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsdtpDate.Size = New System.Drawing.Size(179, 36)
        Me.tsdtpDate.Text = "Do, 13.10.2016"
        '
        'cmdDayForward
        '
        Me.cmdDayForward.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdDayForward.Image = My.Resources.ApoM_Icons.go_next
        Me.cmdDayForward.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdDayForward.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDayForward.Name = "cmdDayForward"
        Me.cmdDayForward.Size = New System.Drawing.Size(36, 36)
        Me.cmdDayForward.Text = "Vorblättern"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(325, 178)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Label1.MinimumSize = New System.Drawing.Size(0, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 22)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Beginn"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIST
        '
        Me.lblIST.AutoSize = True
        Me.lblIST.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblIST.Location = New System.Drawing.Point(381, 226)
        Me.lblIST.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.lblIST.MinimumSize = New System.Drawing.Size(0, 22)
        Me.lblIST.Name = "lblIST"
        Me.lblIST.Size = New System.Drawing.Size(100, 22)
        Me.lblIST.TabIndex = 60
        Me.lblIST.Text = "0,00"
        Me.lblIST.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(325, 202)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Label2.MinimumSize = New System.Drawing.Size(0, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 22)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Ende"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(325, 226)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Label5.MinimumSize = New System.Drawing.Size(0, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 22)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "Dauer"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbTaetigkeit
        '
        Me.cbTaetigkeit.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cbTaetigkeit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTaetigkeit.FormattingEnabled = True
        Me.cbTaetigkeit.Location = New System.Drawing.Point(554, 178)
        Me.cbTaetigkeit.Margin = New System.Windows.Forms.Padding(3, 1, 0, 1)
        Me.cbTaetigkeit.Name = "cbTaetigkeit"
        Me.cbTaetigkeit.Size = New System.Drawing.Size(128, 22)
        Me.cbTaetigkeit.TabIndex = 49
        '
        'cbGrund
        '
        Me.cbGrund.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrund.FormattingEnabled = True
        Me.cbGrund.Location = New System.Drawing.Point(554, 202)
        Me.cbGrund.Margin = New System.Windows.Forms.Padding(3, 1, 0, 1)
        Me.cbGrund.Name = "cbGrund"
        Me.cbGrund.Size = New System.Drawing.Size(128, 22)
        Me.cbGrund.TabIndex = 50
        '
        'cbGrundFullDay
        '
        Me.cbGrundFullDay.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbGrundFullDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrundFullDay.Enabled = False
        Me.cbGrundFullDay.FormattingEnabled = True
        Me.cbGrundFullDay.Location = New System.Drawing.Point(207, 202)
        Me.cbGrundFullDay.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.cbGrundFullDay.Name = "cbGrundFullDay"
        Me.cbGrundFullDay.Size = New System.Drawing.Size(105, 22)
        Me.cbGrundFullDay.TabIndex = 71
        '
        'txtEnde
        '
        Me.txtEnde.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEnde.Location = New System.Drawing.Point(381, 202)
        Me.txtEnde.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.txtEnde.MaxLength = 10
        Me.txtEnde.Name = "txtEnde"
        Me.txtEnde.Size = New System.Drawing.Size(100, 22)
        Me.txtEnde.TabIndex = 55
        '
        'lblGrundFullDay
        '
        Me.lblGrundFullDay.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblGrundFullDay.AutoSize = True
        Me.lblGrundFullDay.Enabled = False
        Me.lblGrundFullDay.Location = New System.Drawing.Point(156, 206)
        Me.lblGrundFullDay.Name = "lblGrundFullDay"
        Me.lblGrundFullDay.Size = New System.Drawing.Size(45, 14)
        Me.lblGrundFullDay.TabIndex = 72
        Me.lblGrundFullDay.Text = "Grund"
        '
        'txtBeginn
        '
        Me.txtBeginn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBeginn.Location = New System.Drawing.Point(381, 178)
        Me.txtBeginn.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.txtBeginn.MaxLength = 10
        Me.txtBeginn.Name = "txtBeginn"
        Me.txtBeginn.Size = New System.Drawing.Size(100, 22)
        Me.txtBeginn.TabIndex = 54
        '
        'lblKV
        '
        Me.lblKV.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblKV.AutoSize = True
        Me.lblKV.Location = New System.Drawing.Point(6, 2)
        Me.lblKV.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblKV.Name = "lblKV"
        Me.lblKV.Padding = New System.Windows.Forms.Padding(3)
        Me.lblKV.Size = New System.Drawing.Size(34, 20)
        Me.lblKV.TabIndex = 89
        Me.lblKV.Text = "KV:"
        '
        'lblKVitem
        '
        Me.lblKVitem.AutoSize = True
        Me.tlpDetails.SetColumnSpan(Me.lblKVitem, 2)
        Me.lblKVitem.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblKVitem.Location = New System.Drawing.Point(42, 2)
        Me.lblKVitem.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblKVitem.Name = "lblKVitem"
        Me.lblKVitem.Padding = New System.Windows.Forms.Padding(3)
        Me.lblKVitem.Size = New System.Drawing.Size(103, 20)
        Me.lblKVitem.TabIndex = 90
        Me.lblKVitem.Text = "[KVitem]"
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 12
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 5.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 85.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.tlpMain.Controls.Add(Me.tlpDetails, 9, 0)
        Me.tlpMain.Controls.Add(Me.lblTagessollDesc, 1, 0)
        Me.tlpMain.Controls.Add(Me.lblTurnusabweichungDesc, 1, 1)
        Me.tlpMain.Controls.Add(Me.tsDetails, 1, 3)
        Me.tlpMain.Controls.Add(Me.Label6, 1, 4)
        Me.tlpMain.Controls.Add(Me.Label9, 1, 5)
        Me.tlpMain.Controls.Add(Me.lblLabelDiff, 1, 6)
        Me.tlpMain.Controls.Add(Me.lblSumSoll, 2, 4)
        Me.tlpMain.Controls.Add(Me.lblSumIst, 2, 5)
        Me.tlpMain.Controls.Add(Me.lblSumDiff, 2, 6)
        Me.tlpMain.Controls.Add(Me.ckWholeDay, 4, 4)
        Me.tlpMain.Controls.Add(Me.lblGrundFullDay, 4, 5)
        Me.tlpMain.Controls.Add(Me.cbGrundFullDay, 5, 5)
        Me.tlpMain.Controls.Add(Me.Label1, 7, 4)
        Me.tlpMain.Controls.Add(Me.txtBeginn, 8, 4)
        Me.tlpMain.Controls.Add(Me.Label2, 7, 5)
        Me.tlpMain.Controls.Add(Me.txtEnde, 8, 5)
        Me.tlpMain.Controls.Add(Me.lblIST, 8, 6)
        Me.tlpMain.Controls.Add(Me.Label5, 7, 6)
        Me.tlpMain.Controls.Add(Me.cbTaetigkeit, 10, 4)
        Me.tlpMain.Controls.Add(Me.cbGrund, 10, 5)
        Me.tlpMain.Controls.Add(Me.lblTagessoll, 3, 0)
        Me.tlpMain.Controls.Add(Me.lblTurnusabweichung, 3, 1)
        Me.tlpMain.Controls.Add(Me.Label3, 9, 4)
        Me.tlpMain.Controls.Add(Me.Label4, 9, 5)
        Me.tlpMain.Controls.Add(Me.dgEditTerminal, 1, 2)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(3, 69)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 7
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.Size = New System.Drawing.Size(727, 249)
        Me.tlpMain.TabIndex = 92
        '
        'tlpDetails
        '
        Me.tlpDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpDetails.ColumnCount = 4
        Me.tlpMain.SetColumnSpan(Me.tlpDetails, 2)
        Me.tlpDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDetails.Controls.Add(Me.lblKV, 1, 0)
        Me.tlpDetails.Controls.Add(Me.lblKVitem, 2, 0)
        Me.tlpDetails.Controls.Add(Me.lblNDDesc, 1, 1)
        Me.tlpDetails.Controls.Add(Me.lblND, 3, 1)
        Me.tlpDetails.Location = New System.Drawing.Point(536, 0)
        Me.tlpDetails.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpDetails.Name = "tlpDetails"
        Me.tlpDetails.RowCount = 3
        Me.tlpMain.SetRowSpan(Me.tlpDetails, 2)
        Me.tlpDetails.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDetails.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDetails.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpDetails.Size = New System.Drawing.Size(146, 54)
        Me.tlpDetails.TabIndex = 93
        '
        'lblNDDesc
        '
        Me.lblNDDesc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNDDesc.AutoSize = True
        Me.tlpDetails.SetColumnSpan(Me.lblNDDesc, 2)
        Me.lblNDDesc.Location = New System.Drawing.Point(6, 26)
        Me.lblNDDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblNDDesc.Name = "lblNDDesc"
        Me.lblNDDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblNDDesc.Size = New System.Drawing.Size(93, 20)
        Me.lblNDDesc.TabIndex = 93
        Me.lblNDDesc.Text = "Nachtdienst:"
        '
        'lblND
        '
        Me.lblND.AutoSize = True
        Me.lblND.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblND.Location = New System.Drawing.Point(101, 26)
        Me.lblND.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblND.Name = "lblND"
        Me.lblND.Padding = New System.Windows.Forms.Padding(12, 3, 12, 3)
        Me.lblND.Size = New System.Drawing.Size(44, 20)
        Me.lblND.TabIndex = 93
        Me.lblND.Text = "Ja"
        '
        'lblTagessollDesc
        '
        Me.lblTagessollDesc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTagessollDesc.AutoSize = True
        Me.tlpMain.SetColumnSpan(Me.lblTagessollDesc, 2)
        Me.lblTagessollDesc.Location = New System.Drawing.Point(6, 2)
        Me.lblTagessollDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblTagessollDesc.Name = "lblTagessollDesc"
        Me.lblTagessollDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblTagessollDesc.Size = New System.Drawing.Size(76, 20)
        Me.lblTagessollDesc.TabIndex = 94
        Me.lblTagessollDesc.Text = "Tagessoll:"
        '
        'lblTurnusabweichungDesc
        '
        Me.lblTurnusabweichungDesc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTurnusabweichungDesc.AutoSize = True
        Me.tlpMain.SetColumnSpan(Me.lblTurnusabweichungDesc, 2)
        Me.lblTurnusabweichungDesc.Location = New System.Drawing.Point(6, 29)
        Me.lblTurnusabweichungDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblTurnusabweichungDesc.Name = "lblTurnusabweichungDesc"
        Me.lblTurnusabweichungDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblTurnusabweichungDesc.Size = New System.Drawing.Size(67, 20)
        Me.lblTurnusabweichungDesc.TabIndex = 95
        Me.lblTurnusabweichungDesc.Text = "Geplant:"
        '
        'tsDetails
        '
        Me.tlpMain.SetColumnSpan(Me.tsDetails, 10)
        Me.tsDetails.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsDetails.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsDetails.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdUpdate, Me.ToolStripSeparator3, Me.tscmdNewLine})
        Me.tsDetails.Location = New System.Drawing.Point(5, 152)
        Me.tsDetails.Name = "tsDetails"
        Me.tsDetails.Size = New System.Drawing.Size(677, 25)
        Me.tsDetails.TabIndex = 96
        Me.tsDetails.Text = "ToolStrip1"
        '
        'tscmdUpdate
        '
        Me.tscmdUpdate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdUpdate.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.tscmdUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdUpdate.Name = "tscmdUpdate"
        Me.tscmdUpdate.Size = New System.Drawing.Size(108, 22)
        Me.tscmdUpdate.Text = "&Übernehmen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tscmdNewLine
        '
        Me.tscmdNewLine.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdNewLine.Image = My.Resources.ApoM_Icons.list_add
        Me.tscmdNewLine.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdNewLine.Name = "tscmdNewLine"
        Me.tscmdNewLine.Size = New System.Drawing.Size(94, 22)
        Me.tscmdNewLine.Text = "&Neue Zeile"
        '
        'ckWholeDay
        '
        Me.ckWholeDay.AutoSize = True
        Me.tlpMain.SetColumnSpan(Me.ckWholeDay, 2)
        Me.ckWholeDay.Location = New System.Drawing.Point(156, 180)
        Me.ckWholeDay.Name = "ckWholeDay"
        Me.ckWholeDay.Size = New System.Drawing.Size(156, 18)
        Me.ckWholeDay.TabIndex = 97
        Me.ckWholeDay.Text = "Ganztags abwesend"
        Me.ckWholeDay.UseVisualStyleBackColor = True
        '
        'lblTagessoll
        '
        Me.lblTagessoll.AutoEllipsis = True
        Me.lblTagessoll.AutoSize = True
        Me.tlpMain.SetColumnSpan(Me.lblTagessoll, 6)
        Me.lblTagessoll.Location = New System.Drawing.Point(113, 2)
        Me.lblTagessoll.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblTagessoll.MaximumSize = New System.Drawing.Size(450, 0)
        Me.lblTagessoll.Name = "lblTagessoll"
        Me.lblTagessoll.Padding = New System.Windows.Forms.Padding(3)
        Me.lblTagessoll.Size = New System.Drawing.Size(133, 20)
        Me.lblTagessoll.TabIndex = 64
        Me.lblTagessoll.Text = "Turnustagesdetails"
        '
        'lblTurnusabweichung
        '
        Me.lblTurnusabweichung.AutoEllipsis = True
        Me.lblTurnusabweichung.AutoSize = True
        Me.tlpMain.SetColumnSpan(Me.lblTurnusabweichung, 6)
        Me.lblTurnusabweichung.ForeColor = System.Drawing.Color.Red
        Me.lblTurnusabweichung.Location = New System.Drawing.Point(113, 26)
        Me.lblTurnusabweichung.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblTurnusabweichung.MaximumSize = New System.Drawing.Size(450, 0)
        Me.lblTurnusabweichung.Name = "lblTurnusabweichung"
        Me.lblTurnusabweichung.Padding = New System.Windows.Forms.Padding(3)
        Me.lblTurnusabweichung.Size = New System.Drawing.Size(141, 20)
        Me.lblTurnusabweichung.TabIndex = 75
        Me.lblTurnusabweichung.Text = "[Turnusabweichung]"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(487, 178)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Label3.MinimumSize = New System.Drawing.Size(0, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 22)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "Tätigkeit"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(487, 202)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Label4.MinimumSize = New System.Drawing.Size(0, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 22)
        Me.Label4.TabIndex = 52
        Me.Label4.Text = "Grund"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmZeitterminalEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(733, 346)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.tsHead)
        Me.Controls.Add(Me.ssFehler)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Modern
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.appointment_new
        Me.KeyPreview = True
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(666, 333)
        Me.Name = "frmZeitterminalEdit"
        Me.Text = "Tag bearbeiten"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.ssFehler, 0)
        Me.Controls.SetChildIndex(Me.tsHead, 0)
        Me.Controls.SetChildIndex(Me.tlpMain, 0)
        CType(Me.dgEditTerminal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssFehler.ResumeLayout(False)
        Me.ssFehler.PerformLayout()
        Me.tsHead.ResumeLayout(False)
        Me.tsHead.PerformLayout()
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.tlpDetails.ResumeLayout(False)
        Me.tlpDetails.PerformLayout()
        Me.tsDetails.ResumeLayout(False)
        Me.tsDetails.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgEditTerminal As System.Windows.Forms.DataGridView
    Friend WithEvents ssFehler As System.Windows.Forms.StatusStrip
    Friend WithEvents tsErrormessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tFehler As System.Windows.Forms.Timer
    Friend WithEvents lblSumIst As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblSumSoll As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblSumDiff As System.Windows.Forms.Label
    Friend WithEvents lblLabelDiff As System.Windows.Forms.Label
    Friend WithEvents tsHead As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslblUsername As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tslblIsGleitzeit As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblIST As System.Windows.Forms.Label
    Friend WithEvents cbTaetigkeit As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtBeginn As System.Windows.Forms.TextBox
    Friend WithEvents cbGrund As System.Windows.Forms.ComboBox
    Friend WithEvents txtEnde As System.Windows.Forms.TextBox
    Friend WithEvents lblGrundFullDay As System.Windows.Forms.Label
    Friend WithEvents cbGrundFullDay As System.Windows.Forms.ComboBox
    Friend WithEvents tsmiOptionen As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents miLZ_Visible As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblKV As System.Windows.Forms.Label
    Friend WithEvents lblKVitem As System.Windows.Forms.Label
    Friend WithEvents mickCloseOnSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miSplitAdmin As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mickCompGrpTasks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsdtpDate As DRATEREX.DateSelectorItem
    Friend WithEvents cmdDayBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdDayForward As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiDEBUG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblTurnusabweichungDesc As System.Windows.Forms.Label
    Friend WithEvents lblTagessollDesc As System.Windows.Forms.Label
    Friend WithEvents miAdminDesc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDetails As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdUpdate As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tscmdNewLine As System.Windows.Forms.ToolStripButton
    Friend WithEvents ckWholeDay As System.Windows.Forms.CheckBox
    Friend WithEvents lblTagessoll As System.Windows.Forms.Label
    Friend WithEvents lblTurnusabweichung As System.Windows.Forms.Label
    Friend WithEvents lblND As System.Windows.Forms.Label
    Friend WithEvents lblNDDesc As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tlpDetails As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cUID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cIstzeit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cLZ50 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cLZ75 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cLZ100 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cKommt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cGeht As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cBeginn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cEnde As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cTaetigkeitID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cTaetigkeitFull As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cGrundID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cGrund As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cUpdated As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDel As System.Windows.Forms.DataGridViewButtonColumn
End Class
