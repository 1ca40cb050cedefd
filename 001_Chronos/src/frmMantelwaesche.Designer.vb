<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMantelwaesche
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMantelwaesche))
        Me.tsHead = New System.Windows.Forms.ToolStrip()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdKWBack = New System.Windows.Forms.ToolStripButton()
        Me.tsdpDate = New DRATEREX.DatePeriodSelectorItem()
        Me.cmdKWForward = New System.Windows.Forms.ToolStripButton()
        Me.dgDaten = New System.Windows.Forms.DataGridView()
        Me.cNachname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVorname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTotalWochen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cUrlWochen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cAverageWS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cAbwesendWochen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cNettoWochen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBetrag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblMantelwaescheBetragDesc = New System.Windows.Forms.Label()
        Me.nudMantelwaescheBetrag = New Chronos.NumericUpDownX()
        Me.lblHint = New System.Windows.Forms.Label()
        Me.tsHead.SuspendLayout()
        CType(Me.dgDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.nudMantelwaescheBetrag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHead
        '
        Me.tsHead.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblFirmaID, Me.tscmdRefresh, Me.tscmdPrint, Me.ToolStripSeparator1, Me.cmdKWBack, Me.tsdpDate, Me.cmdKWForward})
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
        Me.tslblFirmaID.Text = "GA AG"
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
        Me.cmdKWBack.Visible = False
        '
        'tsdpDate
        '
        Me.tsdpDate.EndDateFormat = "ddd, dd.MM.yyyy"
        Me.tsdpDate.Image = My.Resources.ApoM_Icons.office_calendar
        Me.tsdpDate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsdpDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdpDate.MaxDatePeriod = 365
        Me.tsdpDate.Name = "tsdpDate"
        Me.tsdpDate.Size = New System.Drawing.Size(209, 36)
        Me.tsdpDate.Spacer = " - "
        Me.tsdpDate.StartDateFormat = "ddd, dd.MM.yyyy"
        Me.tsdpDate.Text = "01.01.2022 - 07.01.2022"
        Me.tsdpDate.ToolTipText = "01.01.2022 - 07.01.2022"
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
        Me.cmdKWForward.Visible = False
        '
        'dgDaten
        '
        Me.dgDaten.AllowUserToAddRows = False
        Me.dgDaten.AllowUserToDeleteRows = False
        Me.dgDaten.AllowUserToResizeRows = False
        Me.dgDaten.BackgroundColor = System.Drawing.Color.White
        Me.dgDaten.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cNachname, Me.cVorname, Me.cTotalWochen, Me.cUrlWochen, Me.cAverageWS, Me.cAbwesendWochen, Me.cNettoWochen, Me.cBetrag})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDaten.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgDaten.Location = New System.Drawing.Point(3, 121)
        Me.dgDaten.Name = "dgDaten"
        Me.dgDaten.ReadOnly = True
        Me.dgDaten.RowHeadersVisible = False
        Me.dgDaten.Size = New System.Drawing.Size(958, 441)
        Me.dgDaten.TabIndex = 88
        '
        'cNachname
        '
        Me.cNachname.DataPropertyName = "Nachname"
        Me.cNachname.HeaderText = "Nachname"
        Me.cNachname.Name = "cNachname"
        Me.cNachname.ReadOnly = True
        '
        'cVorname
        '
        Me.cVorname.DataPropertyName = "Vorname"
        Me.cVorname.HeaderText = "Vorname"
        Me.cVorname.Name = "cVorname"
        Me.cVorname.ReadOnly = True
        '
        'cTotalWochen
        '
        Me.cTotalWochen.DataPropertyName = "JahresWochen"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cTotalWochen.DefaultCellStyle = DataGridViewCellStyle2
        Me.cTotalWochen.HeaderText = "Gesamt (w)"
        Me.cTotalWochen.Name = "cTotalWochen"
        Me.cTotalWochen.ReadOnly = True
        '
        'cUrlWochen
        '
        Me.cUrlWochen.DataPropertyName = "UrlaubsanspruchWochen"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N2"
        Me.cUrlWochen.DefaultCellStyle = DataGridViewCellStyle3
        Me.cUrlWochen.HeaderText = "Url (w)"
        Me.cUrlWochen.Name = "cUrlWochen"
        Me.cUrlWochen.ReadOnly = True
        '
        'cAverageWS
        '
        Me.cAverageWS.DataPropertyName = "DurchschnittlicheWochenstunden"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.cAverageWS.DefaultCellStyle = DataGridViewCellStyle4
        Me.cAverageWS.HeaderText = "Ø Woche (h)"
        Me.cAverageWS.Name = "cAverageWS"
        Me.cAverageWS.ReadOnly = True
        '
        'cAbwesendWochen
        '
        Me.cAbwesendWochen.DataPropertyName = "AbwesendWochen"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        Me.cAbwesendWochen.DefaultCellStyle = DataGridViewCellStyle5
        Me.cAbwesendWochen.HeaderText = "Abwesend (w)"
        Me.cAbwesendWochen.Name = "cAbwesendWochen"
        Me.cAbwesendWochen.ReadOnly = True
        Me.cAbwesendWochen.Width = 120
        '
        'cNettoWochen
        '
        Me.cNettoWochen.DataPropertyName = "NettoWochen"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        Me.cNettoWochen.DefaultCellStyle = DataGridViewCellStyle6
        Me.cNettoWochen.HeaderText = "Ergebnis (w)"
        Me.cNettoWochen.Name = "cNettoWochen"
        Me.cNettoWochen.ReadOnly = True
        '
        'cBetrag
        '
        Me.cBetrag.DataPropertyName = "MantelwaescheSumme"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        Me.cBetrag.DefaultCellStyle = DataGridViewCellStyle7
        Me.cBetrag.HeaderText = "Betrag (€)"
        Me.cBetrag.Name = "cBetrag"
        Me.cBetrag.ReadOnly = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblMantelwaescheBetragDesc, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.nudMantelwaescheBetrag, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblHint, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 69)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(958, 52)
        Me.TableLayoutPanel1.TabIndex = 89
        '
        'lblMantelwaescheBetragDesc
        '
        Me.lblMantelwaescheBetragDesc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblMantelwaescheBetragDesc.AutoSize = True
        Me.lblMantelwaescheBetragDesc.Location = New System.Drawing.Point(3, 31)
        Me.lblMantelwaescheBetragDesc.Name = "lblMantelwaescheBetragDesc"
        Me.lblMantelwaescheBetragDesc.Size = New System.Drawing.Size(224, 14)
        Me.lblMantelwaescheBetragDesc.TabIndex = 0
        Me.lblMantelwaescheBetragDesc.Text = "Mantelwäsche Betrag (pro Woche)"
        '
        'nudMantelwaescheBetrag
        '
        Me.nudMantelwaescheBetrag.DecimalPlaces = 2
        Me.nudMantelwaescheBetrag.HideButtons = False
        Me.nudMantelwaescheBetrag.Location = New System.Drawing.Point(233, 27)
        Me.nudMantelwaescheBetrag.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudMantelwaescheBetrag.Name = "nudMantelwaescheBetrag"
        Me.nudMantelwaescheBetrag.Size = New System.Drawing.Size(108, 22)
        Me.nudMantelwaescheBetrag.TabIndex = 1
        Me.nudMantelwaescheBetrag.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblHint
        '
        Me.lblHint.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblHint, 3)
        Me.lblHint.Location = New System.Drawing.Point(3, 0)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.lblHint.Size = New System.Drawing.Size(762, 24)
        Me.lblHint.TabIndex = 2
        Me.lblHint.Text = "Es können nur ganze Wochen augewertet werden. Jahreswochenteiler für den Urlaubsj" &
    "ahresanspruch sind 52 Wochen."
        '
        'frmMantelwaesche
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 565)
        Me.Controls.Add(Me.dgDaten)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.tsHead)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Normal
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.MaximizeBox = True
        Me.Name = "frmMantelwaesche"
        Me.Text = "Mantelwäsche"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHead, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.Controls.SetChildIndex(Me.dgDaten, 0)
        Me.tsHead.ResumeLayout(False)
        Me.tsHead.PerformLayout()
        CType(Me.dgDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.nudMantelwaescheBetrag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsHead As ToolStrip
    Friend WithEvents tslblFirmaID As ToolStripLabel
    Friend WithEvents tscmdPrint As ToolStripButton
    Friend WithEvents dgDaten As DataGridView
    Friend WithEvents tscmdRefresh As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents cmdKWBack As ToolStripButton
    Friend WithEvents cmdKWForward As ToolStripButton
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblMantelwaescheBetragDesc As Label
    Friend WithEvents nudMantelwaescheBetrag As NumericUpDownX
    Friend WithEvents tsdpDate As DRATEREX.DatePeriodSelectorItem
    Friend WithEvents lblHint As Label
    Friend WithEvents cNachname As DataGridViewTextBoxColumn
    Friend WithEvents cVorname As DataGridViewTextBoxColumn
    Friend WithEvents cTotalWochen As DataGridViewTextBoxColumn
    Friend WithEvents cUrlWochen As DataGridViewTextBoxColumn
    Friend WithEvents cAverageWS As DataGridViewTextBoxColumn
    Friend WithEvents cAbwesendWochen As DataGridViewTextBoxColumn
    Friend WithEvents cNettoWochen As DataGridViewTextBoxColumn
    Friend WithEvents cBetrag As DataGridViewTextBoxColumn
End Class
