<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBezahltePausen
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBezahltePausen))
        Me.tsHead = New System.Windows.Forms.ToolStrip()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdKWBack = New System.Windows.Forms.ToolStripButton()
        Me.tsdpMonth = New DRATEREX.DateSelectorItem()
        Me.cmdKWForward = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.dgDaten = New System.Windows.Forms.DataGridView()
        Me.cAction = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cgbSettings = New Base.CollapseGroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtBeginn = New System.Windows.Forms.TextBox()
        Me.txtEnde = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTaetigkeit = New System.Windows.Forms.Label()
        Me.cbTaetigkeit = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudMaxMinutes = New NumericUpDownX()
        Me.tsImportFilter = New System.Windows.Forms.ToolStrip()
        Me.tscmdZubuchen = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.miCheckMenuFilter = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miCheckAllFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUncheckAllFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.miCheckSelectedFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.miUncheckSelectedFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.tsHead.SuspendLayout()
        CType(Me.dgDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cgbSettings.ClientArea.SuspendLayout()
        Me.cgbSettings.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.nudMaxMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsImportFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHead
        '
        Me.tsHead.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblFirmaID, Me.tscmdRefresh, Me.tscmdPrint, Me.ToolStripSeparator1, Me.cmdKWBack, Me.tsdpMonth, Me.cmdKWForward, Me.ToolStripSeparator2})
        Me.tsHead.Location = New System.Drawing.Point(3, 30)
        Me.tsHead.Name = "tsHead"
        Me.tsHead.Size = New System.Drawing.Size(958, 39)
        Me.tsHead.TabIndex = 86
        Me.tsHead.Text = "ToolStrip1"
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        Me.tslblFirmaID.Size = New System.Drawing.Size(65, 36)
        Me.tslblFirmaID.Text = "Beispiel GmbH"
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
        'tscmdPrint
        '
        Me.tscmdPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrint.Enabled = False
        Me.tscmdPrint.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Size = New System.Drawing.Size(94, 36)
        Me.tscmdPrint.Text = "&Drucken"
        Me.tscmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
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
        'tsdpMonth
        '
        Me.tsdpMonth.DateFormat = "MMMM, yyyy"
        Me.tsdpMonth.Image = My.Resources.ApoM_Icons.office_calendar
        Me.tsdpMonth.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsdpMonth.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdpMonth.Name = "tsdpMonth"
        Me.tsdpMonth.Size = New System.Drawing.Size(154, 36)
        Me.tsdpMonth.Text = "Dezember, 2015"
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'dgDaten
        '
        Me.dgDaten.AllowUserToAddRows = False
        Me.dgDaten.AllowUserToDeleteRows = False
        Me.dgDaten.AllowUserToResizeRows = False
        Me.dgDaten.BackgroundColor = System.Drawing.Color.White
        Me.dgDaten.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cAction})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDaten.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgDaten.Location = New System.Drawing.Point(3, 181)
        Me.dgDaten.Name = "dgDaten"
        Me.dgDaten.ReadOnly = True
        Me.dgDaten.RowHeadersVisible = False
        Me.dgDaten.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgDaten.Size = New System.Drawing.Size(958, 381)
        Me.dgDaten.TabIndex = 88
        '
        'cAction
        '
        Me.cAction.FalseValue = "0"
        Me.cAction.HeaderText = "Aktion"
        Me.cAction.Name = "cAction"
        Me.cAction.ReadOnly = True
        Me.cAction.TrueValue = "1"
        Me.cAction.Width = 50
        '
        'cgbSettings
        '
        Me.cgbSettings.BorderColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cgbSettings.BorderSize = New System.Windows.Forms.Padding(2)
        '
        'cgbSettings.ClientArea
        '
        Me.cgbSettings.ClientArea.AutoScroll = True
        Me.cgbSettings.ClientArea.Controls.Add(Me.TableLayoutPanel1)
        Me.cgbSettings.ClientArea.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cgbSettings.ClientArea.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cgbSettings.ClientArea.Location = New System.Drawing.Point(2, 22)
        Me.cgbSettings.ClientArea.Margin = New System.Windows.Forms.Padding(0)
        Me.cgbSettings.ClientArea.Name = "ClientArea"
        Me.cgbSettings.ClientArea.Size = New System.Drawing.Size(954, 63)
        Me.cgbSettings.ClientArea.TabIndex = 1
        Me.cgbSettings.Collapsed = False
        Me.cgbSettings.Dock = System.Windows.Forms.DockStyle.Top
        Me.cgbSettings.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cgbSettings.Location = New System.Drawing.Point(3, 69)
        Me.cgbSettings.Name = "cgbSettings"
        Me.cgbSettings.Padding = New System.Windows.Forms.Padding(2)
        Me.cgbSettings.Size = New System.Drawing.Size(958, 87)
        Me.cgbSettings.TabIndex = 89
        Me.cgbSettings.Title = "Erweiterte Einstellungen"
        Me.cgbSettings.TitleFont = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 6
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.txtBeginn, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtEnde, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTaetigkeit, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbTaetigkeit, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.nudMaxMinutes, 3, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(954, 63)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'txtBeginn
        '
        Me.txtBeginn.Location = New System.Drawing.Point(167, 3)
        Me.txtBeginn.Name = "txtBeginn"
        Me.txtBeginn.Size = New System.Drawing.Size(59, 22)
        Me.txtBeginn.TabIndex = 2
        '
        'txtEnde
        '
        Me.txtEnde.Location = New System.Drawing.Point(167, 31)
        Me.txtEnde.Name = "txtEnde"
        Me.txtEnde.Size = New System.Drawing.Size(59, 22)
        Me.txtEnde.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(158, 14)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Pausenzeitfenster Ende"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(157, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pausenzeitfenster Start"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(265, 35)
        Me.Label3.Margin = New System.Windows.Forms.Padding(10, 0, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 14)
        Me.Label3.TabIndex = 91
        Me.Label3.Text = "max. Pause"
        '
        'lblTaetigkeit
        '
        Me.lblTaetigkeit.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblTaetigkeit.AutoSize = True
        Me.lblTaetigkeit.Location = New System.Drawing.Point(239, 7)
        Me.lblTaetigkeit.Margin = New System.Windows.Forms.Padding(10, 0, 3, 0)
        Me.lblTaetigkeit.Name = "lblTaetigkeit"
        Me.lblTaetigkeit.Size = New System.Drawing.Size(106, 14)
        Me.lblTaetigkeit.TabIndex = 90
        Me.lblTaetigkeit.Text = "Pausentätigkeit"
        '
        'cbTaetigkeit
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.cbTaetigkeit, 2)
        Me.cbTaetigkeit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTaetigkeit.FormattingEnabled = True
        Me.cbTaetigkeit.Location = New System.Drawing.Point(351, 3)
        Me.cbTaetigkeit.Name = "cbTaetigkeit"
        Me.cbTaetigkeit.Size = New System.Drawing.Size(134, 22)
        Me.cbTaetigkeit.TabIndex = 91
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(403, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 14)
        Me.Label4.TabIndex = 92
        Me.Label4.Text = "Minuten"
        '
        'nudMaxMinutes
        '
        Me.nudMaxMinutes.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.nudMaxMinutes.HideButtons = False
        Me.nudMaxMinutes.Location = New System.Drawing.Point(351, 31)
        Me.nudMaxMinutes.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nudMaxMinutes.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMaxMinutes.Name = "nudMaxMinutes"
        Me.nudMaxMinutes.Size = New System.Drawing.Size(46, 22)
        Me.nudMaxMinutes.TabIndex = 90
        Me.nudMaxMinutes.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'tsImportFilter
        '
        Me.tsImportFilter.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.tsImportFilter.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsImportFilter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdZubuchen, Me.ToolStripSeparator5, Me.miCheckMenuFilter, Me.ToolStripLabel2})
        Me.tsImportFilter.Location = New System.Drawing.Point(3, 156)
        Me.tsImportFilter.Name = "tsImportFilter"
        Me.tsImportFilter.Size = New System.Drawing.Size(958, 25)
        Me.tsImportFilter.TabIndex = 93
        Me.tsImportFilter.Text = "ToolStrip1"
        '
        'tscmdZubuchen
        '
        Me.tscmdZubuchen.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdZubuchen.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.tscmdZubuchen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdZubuchen.Name = "tscmdZubuchen"
        Me.tscmdZubuchen.Size = New System.Drawing.Size(139, 22)
        Me.tscmdZubuchen.Text = "Pausen zubuchen"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'miCheckMenuFilter
        '
        Me.miCheckMenuFilter.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.miCheckMenuFilter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miCheckAllFilter, Me.miUncheckAllFilter, Me.ToolStripSeparator4, Me.miCheckSelectedFilter, Me.miUncheckSelectedFilter})
        Me.miCheckMenuFilter.Image = My.Resources.ApoM_Icons.format_list_bullets
        Me.miCheckMenuFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.miCheckMenuFilter.Name = "miCheckMenuFilter"
        Me.miCheckMenuFilter.Size = New System.Drawing.Size(107, 22)
        Me.miCheckMenuFilter.Text = "Selektieren"
        '
        'miCheckAllFilter
        '
        Me.miCheckAllFilter.Image = My.Resources.Resources.CheckedTrue
        Me.miCheckAllFilter.Name = "miCheckAllFilter"
        Me.miCheckAllFilter.Size = New System.Drawing.Size(203, 22)
        Me.miCheckAllFilter.Text = "Alle anhaken"
        '
        'miUncheckAllFilter
        '
        Me.miUncheckAllFilter.Image = My.Resources.Resources.CheckedFalse
        Me.miUncheckAllFilter.Name = "miUncheckAllFilter"
        Me.miUncheckAllFilter.Size = New System.Drawing.Size(203, 22)
        Me.miUncheckAllFilter.Text = "Alle abhaken"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(200, 6)
        '
        'miCheckSelectedFilter
        '
        Me.miCheckSelectedFilter.Image = My.Resources.Resources.CheckedTrue
        Me.miCheckSelectedFilter.Name = "miCheckSelectedFilter"
        Me.miCheckSelectedFilter.Size = New System.Drawing.Size(203, 22)
        Me.miCheckSelectedFilter.Text = "Markierung anhaken"
        '
        'miUncheckSelectedFilter
        '
        Me.miUncheckSelectedFilter.Image = My.Resources.Resources.CheckedFalse
        Me.miUncheckSelectedFilter.Name = "miUncheckSelectedFilter"
        Me.miUncheckSelectedFilter.Size = New System.Drawing.Size(203, 22)
        Me.miUncheckSelectedFilter.Text = "Markierung abhaken"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(170, 22)
        Me.ToolStripLabel2.Text = "Gefundene Pausenzeiten"
        '
        'frmBezahltePausen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 565)
        Me.Controls.Add(Me.dgDaten)
        Me.Controls.Add(Me.tsImportFilter)
        Me.Controls.Add(Me.cgbSettings)
        Me.Controls.Add(Me.tsHead)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Sizeable
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.user_log_out
        Me.MaximizeBox = True
        Me.Name = "frmBezahltePausen"
        Me.Text = "Bezahlte Pausen zubuchen"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHead, 0)
        Me.Controls.SetChildIndex(Me.cgbSettings, 0)
        Me.Controls.SetChildIndex(Me.tsImportFilter, 0)
        Me.Controls.SetChildIndex(Me.dgDaten, 0)
        Me.tsHead.ResumeLayout(False)
        Me.tsHead.PerformLayout()
        CType(Me.dgDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cgbSettings.ClientArea.ResumeLayout(False)
        Me.cgbSettings.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.nudMaxMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsImportFilter.ResumeLayout(False)
        Me.tsImportFilter.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsHead As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblFirmaID As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscmdPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgDaten As System.Windows.Forms.DataGridView
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdKWBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsdpMonth As DRATEREX.DateSelectorItem
    Friend WithEvents cmdKWForward As System.Windows.Forms.ToolStripButton
    Friend WithEvents cgbSettings As Base.CollapseGroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtBeginn As System.Windows.Forms.TextBox
    Friend WithEvents txtEnde As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblTaetigkeit As System.Windows.Forms.Label
    Friend WithEvents cbTaetigkeit As System.Windows.Forms.ComboBox
    Friend WithEvents nudMaxMinutes As NumericUpDownX
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cAction As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsImportFilter As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdZubuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miCheckMenuFilter As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents miCheckAllFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miUncheckAllFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miCheckSelectedFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miUncheckSelectedFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
