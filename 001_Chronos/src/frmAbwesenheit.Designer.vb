<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbwesenheit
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
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbwesenheit))
        Me.tlpHeader = New System.Windows.Forms.TableLayoutPanel()
        Me.lblStatusfilterDesc = New System.Windows.Forms.Label()
        Me.ccbStatusFilter = New Chronos.CheckedComboBox()
        Me.kbDetails = New Chronos.KontoBlock()
        Me.miniToolStrip = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tscmdEdit = New System.Windows.Forms.ToolStripButton()
        Me.tscmdNew = New System.Windows.Forms.ToolStripButton()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.dgAbwesenheit = New System.Windows.Forms.DataGridView()
        Me.cBeginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEnde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGrund = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKommentar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSollzeit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMABestaetigt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cChefBestaetigt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cChefBestaetigtName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cStatusFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ttHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.tlpHeader.SuspendLayout()
        Me.tsHeader.SuspendLayout()
        CType(Me.dgAbwesenheit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpHeader
        '
        Me.tlpHeader.AutoSize = True
        Me.tlpHeader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpHeader.ColumnCount = 8
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpHeader.Controls.Add(Me.lblStatusfilterDesc, 6, 1)
        Me.tlpHeader.Controls.Add(Me.ccbStatusFilter, 7, 1)
        Me.tlpHeader.Controls.Add(Me.kbDetails, 5, 0)
        Me.tlpHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpHeader.Location = New System.Drawing.Point(3, 69)
        Me.tlpHeader.Name = "tlpHeader"
        Me.tlpHeader.RowCount = 2
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpHeader.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpHeader.Size = New System.Drawing.Size(1072, 74)
        Me.tlpHeader.TabIndex = 87
        '
        'lblStatusfilterDesc
        '
        Me.lblStatusfilterDesc.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblStatusfilterDesc.AutoSize = True
        Me.lblStatusfilterDesc.Location = New System.Drawing.Point(816, 52)
        Me.lblStatusfilterDesc.Name = "lblStatusfilterDesc"
        Me.lblStatusfilterDesc.Size = New System.Drawing.Size(76, 14)
        Me.lblStatusfilterDesc.TabIndex = 88
        Me.lblStatusfilterDesc.Text = "Statusfilter"
        '
        'ccbStatusFilter
        '
        Me.ccbStatusFilter.CheckOnClick = True
        Me.ccbStatusFilter.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ccbStatusFilter.DropDownHeight = 1
        Me.ccbStatusFilter.FilterColumnName = Nothing
        Me.ccbStatusFilter.FormattingEnabled = True
        Me.ccbStatusFilter.IntegralHeight = False
        Me.ccbStatusFilter.Location = New System.Drawing.Point(896, 48)
        Me.ccbStatusFilter.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.ccbStatusFilter.Name = "ccbStatusFilter"
        Me.ccbStatusFilter.Size = New System.Drawing.Size(175, 23)
        Me.ccbStatusFilter.TabIndex = 77
        Me.ccbStatusFilter.ValueSeparator = ", "
        '
        'kbDetails
        '
        Me.kbDetails.AutoSize = True
        Me.kbDetails.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.kbDetails.CompanyId = 0
        Me.kbDetails.Location = New System.Drawing.Point(4, 3)
        Me.kbDetails.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.kbDetails.Name = "kbDetails"
        Me.tlpHeader.SetRowSpan(Me.kbDetails, 2)
        Me.kbDetails.Size = New System.Drawing.Size(304, 68)
        Me.kbDetails.TabIndex = 89
        Me.kbDetails.UserId = 0
        '
        'miniToolStrip
        '
        Me.miniToolStrip.AutoSize = False
        Me.miniToolStrip.CanOverflow = False
        Me.miniToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.miniToolStrip.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.miniToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.miniToolStrip.Location = New System.Drawing.Point(399, 10)
        Me.miniToolStrip.Name = "miniToolStrip"
        Me.miniToolStrip.Size = New System.Drawing.Size(923, 39)
        Me.miniToolStrip.TabIndex = 86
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdLoeschen
        '
        Me.tscmdLoeschen.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdLoeschen.Image = My.Resources.ApoM_Icons.edit_delete
        Me.tscmdLoeschen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdLoeschen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdLoeschen.Name = "tscmdLoeschen"
        Me.tscmdLoeschen.Size = New System.Drawing.Size(95, 36)
        Me.tscmdLoeschen.Text = "&Löschen"
        Me.tscmdLoeschen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdEdit
        '
        Me.tscmdEdit.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdEdit.Image = My.Resources.ApoM_Icons.edit
        Me.tscmdEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdEdit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdEdit.Name = "tscmdEdit"
        Me.tscmdEdit.Size = New System.Drawing.Size(112, 36)
        Me.tscmdEdit.Text = "&Bearbeiten"
        Me.tscmdEdit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdNew
        '
        Me.tscmdNew.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdNew.Image = My.Resources.ApoM_Icons.list_add
        Me.tscmdNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdNew.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdNew.Name = "tscmdNew"
        Me.tscmdNew.Size = New System.Drawing.Size(68, 36)
        Me.tscmdNew.Text = "&Neu"
        Me.tscmdNew.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(112, 36)
        Me.tslblUsername.Text = "Eddie Murphy"
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.tscmdPrint, Me.ToolStripSeparator1, Me.tscmdLoeschen, Me.tscmdEdit, Me.tscmdNew, Me.tslblUsername})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(1072, 39)
        Me.tsHeader.TabIndex = 86
        Me.tsHeader.Text = "ToolStrip1"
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
        'dgAbwesenheit
        '
        Me.dgAbwesenheit.AllowUserToAddRows = False
        Me.dgAbwesenheit.AllowUserToDeleteRows = False
        Me.dgAbwesenheit.AllowUserToResizeRows = False
        Me.dgAbwesenheit.BackgroundColor = System.Drawing.Color.White
        Me.dgAbwesenheit.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgAbwesenheit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgAbwesenheit.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cBeginn, Me.cEnde, Me.cGrund, Me.cKommentar, Me.cSollzeit, Me.cMABestaetigt, Me.cChefBestaetigt, Me.cChefBestaetigtName, Me.cStatusFull})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgAbwesenheit.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgAbwesenheit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAbwesenheit.Location = New System.Drawing.Point(3, 143)
        Me.dgAbwesenheit.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.dgAbwesenheit.Name = "dgAbwesenheit"
        Me.dgAbwesenheit.ReadOnly = True
        Me.dgAbwesenheit.RowHeadersVisible = False
        Me.dgAbwesenheit.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgAbwesenheit.Size = New System.Drawing.Size(1072, 331)
        Me.dgAbwesenheit.TabIndex = 1
        '
        'cBeginn
        '
        Me.cBeginn.DataPropertyName = "Begin"
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.cBeginn.DefaultCellStyle = DataGridViewCellStyle2
        Me.cBeginn.HeaderText = "Beginn"
        Me.cBeginn.MinimumWidth = 100
        Me.cBeginn.Name = "cBeginn"
        Me.cBeginn.ReadOnly = True
        '
        'cEnde
        '
        Me.cEnde.DataPropertyName = "End"
        DataGridViewCellStyle3.Format = "d"
        Me.cEnde.DefaultCellStyle = DataGridViewCellStyle3
        Me.cEnde.HeaderText = "Ende"
        Me.cEnde.MinimumWidth = 100
        Me.cEnde.Name = "cEnde"
        Me.cEnde.ReadOnly = True
        '
        'cGrund
        '
        Me.cGrund.DataPropertyName = "AbsenceName"
        Me.cGrund.HeaderText = "Grund"
        Me.cGrund.Name = "cGrund"
        Me.cGrund.ReadOnly = True
        '
        'cKommentar
        '
        Me.cKommentar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cKommentar.DataPropertyName = "Comment"
        Me.cKommentar.HeaderText = "Kommentar"
        Me.cKommentar.MinimumWidth = 100
        Me.cKommentar.Name = "cKommentar"
        Me.cKommentar.ReadOnly = True
        '
        'cSollzeit
        '
        Me.cSollzeit.DataPropertyName = "SollZeit"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "F2"
        Me.cSollzeit.DefaultCellStyle = DataGridViewCellStyle4
        Me.cSollzeit.HeaderText = "Stunden"
        Me.cSollzeit.Name = "cSollzeit"
        Me.cSollzeit.ReadOnly = True
        '
        'cMABestaetigt
        '
        Me.cMABestaetigt.DataPropertyName = "UserConfirmed"
        DataGridViewCellStyle5.Format = "d"
        Me.cMABestaetigt.DefaultCellStyle = DataGridViewCellStyle5
        Me.cMABestaetigt.HeaderText = "MA erstellt"
        Me.cMABestaetigt.Name = "cMABestaetigt"
        Me.cMABestaetigt.ReadOnly = True
        '
        'cChefBestaetigt
        '
        Me.cChefBestaetigt.DataPropertyName = "AdminConfirmed"
        DataGridViewCellStyle6.Format = "d"
        Me.cChefBestaetigt.DefaultCellStyle = DataGridViewCellStyle6
        Me.cChefBestaetigt.HeaderText = "Chef bestätigt"
        Me.cChefBestaetigt.Name = "cChefBestaetigt"
        Me.cChefBestaetigt.ReadOnly = True
        '
        'cChefBestaetigtName
        '
        Me.cChefBestaetigtName.DataPropertyName = "AdminConfirmedName"
        Me.cChefBestaetigtName.HeaderText = "Bestätigt von"
        Me.cChefBestaetigtName.Name = "cChefBestaetigtName"
        Me.cChefBestaetigtName.ReadOnly = True
        '
        'cStatusFull
        '
        Me.cStatusFull.DataPropertyName = "StatusName"
        Me.cStatusFull.HeaderText = "Status"
        Me.cStatusFull.Name = "cStatusFull"
        Me.cStatusFull.ReadOnly = True
        '
        'ttHelp
        '
        Me.ttHelp.AutomaticDelay = 100
        Me.ttHelp.AutoPopDelay = 10000
        Me.ttHelp.InitialDelay = 100
        Me.ttHelp.IsBalloon = True
        Me.ttHelp.ReshowDelay = 20
        Me.ttHelp.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ttHelp.ToolTipTitle = "Nähere Information"
        '
        'frmAbwesenheit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1078, 477)
        Me.Controls.Add(Me.dgAbwesenheit)
        Me.Controls.Add(Me.tlpHeader)
        Me.Controls.Add(Me.tsHeader)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Dialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.Resources.red_glossy_dot
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(731, 350)
        Me.Name = "frmAbwesenheit"
        Me.Text = "Abwesenheitsplanung"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.tlpHeader, 0)
        Me.Controls.SetChildIndex(Me.dgAbwesenheit, 0)
        Me.tlpHeader.ResumeLayout(False)
        Me.tlpHeader.PerformLayout()
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        CType(Me.dgAbwesenheit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tlpHeader As TableLayoutPanel
    Friend WithEvents lblStatusfilterDesc As Label
    Friend WithEvents ccbStatusFilter As CheckedComboBox
    Friend WithEvents miniToolStrip As ToolStrip
    Friend WithEvents tscmdRefresh As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tscmdLoeschen As ToolStripButton
    Friend WithEvents tscmdEdit As ToolStripButton
    Friend WithEvents tscmdNew As ToolStripButton
    Friend WithEvents tslblUsername As ToolStripLabel
    Friend WithEvents tsHeader As ToolStrip
    Friend WithEvents dgAbwesenheit As DataGridView
    Friend WithEvents ttHelp As ToolTip
    Friend WithEvents tscmdPrint As ToolStripButton
    Friend WithEvents kbDetails As KontoBlock
    Friend WithEvents cBeginn As DataGridViewTextBoxColumn
    Friend WithEvents cEnde As DataGridViewTextBoxColumn
    Friend WithEvents cGrund As DataGridViewTextBoxColumn
    Friend WithEvents cKommentar As DataGridViewTextBoxColumn
    Friend WithEvents cSollzeit As DataGridViewTextBoxColumn
    Friend WithEvents cMABestaetigt As DataGridViewTextBoxColumn
    Friend WithEvents cChefBestaetigt As DataGridViewTextBoxColumn
    Friend WithEvents cChefBestaetigtName As DataGridViewTextBoxColumn
    Friend WithEvents cStatusFull As DataGridViewTextBoxColumn
End Class
