<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManagementRights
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManagementRights))
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdCancel = New System.Windows.Forms.ToolStripButton()
        Me.tscmdRejectChanges = New System.Windows.Forms.ToolStripButton()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdSave = New System.Windows.Forms.ToolStripButton()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdNew = New System.Windows.Forms.ToolStripButton()
        Me.tscmdLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.ssFooter = New System.Windows.Forms.StatusStrip()
        Me.tslblNotSaved = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgGroups = New System.Windows.Forms.DataGridView()
        Me.cName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cIsReadOnly = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblGroupType = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBeschreibung = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblBeschreibung = New System.Windows.Forms.Label()
        Me.cbRightGroupTypes = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.mlUser = New Chronos.MemberList()
        Me.mlManager = New Chronos.MemberList()
        Me.rlRights = New Chronos.RightsList()
        Me.tsHeader.SuspendLayout()
        Me.ssFooter.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdCancel, Me.tscmdRejectChanges, Me.tscmdRefresh, Me.ToolStripSeparator1, Me.tscmdSave, Me.tslblFirmaID, Me.tscmdNew, Me.tscmdLoeschen})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(859, 39)
        Me.tsHeader.TabIndex = 3
        Me.tsHeader.Text = "ToolStrip1"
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
        'tscmdRejectChanges
        '
        Me.tscmdRejectChanges.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRejectChanges.Image = My.Resources.ApoM_Icons.edit_undo
        Me.tscmdRejectChanges.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdRejectChanges.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRejectChanges.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRejectChanges.Name = "tscmdRejectChanges"
        Me.tscmdRejectChanges.Size = New System.Drawing.Size(115, 36)
        Me.tscmdRejectChanges.Text = "&Rückgängig"
        Me.tscmdRejectChanges.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tscmdRejectChanges.Visible = False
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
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
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        Me.tslblFirmaID.Size = New System.Drawing.Size(64, 36)
        Me.tslblFirmaID.Text = "Muster GmbH"
        '
        'tscmdNew
        '
        Me.tscmdNew.Image = My.Resources.ApoM_Icons.list_add
        Me.tscmdNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdNew.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdNew.Name = "tscmdNew"
        Me.tscmdNew.Size = New System.Drawing.Size(68, 36)
        Me.tscmdNew.Text = "&Neu"
        Me.tscmdNew.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdLoeschen
        '
        Me.tscmdLoeschen.Enabled = False
        Me.tscmdLoeschen.Image = My.Resources.ApoM_Icons.edit_delete
        Me.tscmdLoeschen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdLoeschen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdLoeschen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdLoeschen.Name = "tscmdLoeschen"
        Me.tscmdLoeschen.Size = New System.Drawing.Size(95, 36)
        Me.tscmdLoeschen.Text = "&Löschen"
        Me.tscmdLoeschen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ssFooter
        '
        Me.ssFooter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblNotSaved})
        Me.ssFooter.Location = New System.Drawing.Point(3, 454)
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.Size = New System.Drawing.Size(859, 22)
        Me.ssFooter.SizingGrip = False
        Me.ssFooter.TabIndex = 99
        Me.ssFooter.Text = "StatusStrip1"
        '
        'tslblNotSaved
        '
        Me.tslblNotSaved.Name = "tslblNotSaved"
        Me.tslblNotSaved.Size = New System.Drawing.Size(844, 17)
        Me.tslblNotSaved.Spring = True
        Me.tslblNotSaved.Text = "Ist was gespeichert?"
        Me.tslblNotSaved.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 69)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgGroups)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(859, 385)
        Me.SplitContainer1.SplitterDistance = 147
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 100
        '
        'dgGroups
        '
        Me.dgGroups.AllowUserToAddRows = False
        Me.dgGroups.AllowUserToDeleteRows = False
        Me.dgGroups.AllowUserToResizeRows = False
        Me.dgGroups.BackgroundColor = System.Drawing.Color.White
        Me.dgGroups.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgGroups.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cName, Me.cIsReadOnly})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgGroups.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgGroups.Location = New System.Drawing.Point(0, 0)
        Me.dgGroups.MultiSelect = False
        Me.dgGroups.Name = "dgGroups"
        Me.dgGroups.ReadOnly = True
        Me.dgGroups.RowHeadersVisible = False
        Me.dgGroups.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgGroups.Size = New System.Drawing.Size(147, 385)
        Me.dgGroups.TabIndex = 0
        '
        'cName
        '
        Me.cName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cName.DataPropertyName = "Name"
        Me.cName.HeaderText = "Gruppenname"
        Me.cName.Name = "cName"
        Me.cName.ReadOnly = True
        Me.cName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cIsReadOnly
        '
        Me.cIsReadOnly.DataPropertyName = "IsReadOnly"
        Me.cIsReadOnly.HeaderText = "IsReadOnly"
        Me.cIsReadOnly.Name = "cIsReadOnly"
        Me.cIsReadOnly.ReadOnly = True
        Me.cIsReadOnly.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.lblGroupType, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtBeschreibung, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtName, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBeschreibung, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbRightGroupTypes, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(707, 385)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'lblGroupType
        '
        Me.lblGroupType.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblGroupType.AutoSize = True
        Me.lblGroupType.Enabled = False
        Me.lblGroupType.Location = New System.Drawing.Point(3, 63)
        Me.lblGroupType.Name = "lblGroupType"
        Me.lblGroupType.Size = New System.Drawing.Size(79, 14)
        Me.lblGroupType.TabIndex = 101
        Me.lblGroupType.Text = "Gruppenart"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 14)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Bezeichnung"
        '
        'txtBeschreibung
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtBeschreibung, 2)
        Me.txtBeschreibung.Location = New System.Drawing.Point(105, 31)
        Me.txtBeschreibung.MaxLength = 100
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.Size = New System.Drawing.Size(448, 22)
        Me.txtBeschreibung.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 14)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Gruppenname"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(105, 3)
        Me.txtName.MaxLength = 30
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(202, 22)
        Me.txtName.TabIndex = 1
        '
        'lblBeschreibung
        '
        Me.lblBeschreibung.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblBeschreibung.AutoSize = True
        Me.lblBeschreibung.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBeschreibung.ForeColor = System.Drawing.Color.Red
        Me.lblBeschreibung.Location = New System.Drawing.Point(313, 3)
        Me.lblBeschreibung.MinimumSize = New System.Drawing.Size(0, 22)
        Me.lblBeschreibung.Name = "lblBeschreibung"
        Me.lblBeschreibung.Size = New System.Drawing.Size(240, 22)
        Me.lblBeschreibung.TabIndex = 5
        Me.lblBeschreibung.Text = "Diese Vorlage ist schreibgeschützt."
        Me.lblBeschreibung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbRightGroupTypes
        '
        Me.cbRightGroupTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRightGroupTypes.Enabled = False
        Me.cbRightGroupTypes.FormattingEnabled = True
        Me.cbRightGroupTypes.Location = New System.Drawing.Point(105, 59)
        Me.cbRightGroupTypes.Name = "cbRightGroupTypes"
        Me.cbRightGroupTypes.Size = New System.Drawing.Size(202, 22)
        Me.cbRightGroupTypes.TabIndex = 10
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel1.SetColumnSpan(Me.TableLayoutPanel2, 3)
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 34.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.mlUser, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.mlManager, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.rlRights, 2, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 87)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(701, 295)
        Me.TableLayoutPanel2.TabIndex = 101
        '
        'mlUser
        '
        Me.mlUser.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.mlUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mlUser.FilterByRight = 0
        Me.mlUser.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mlUser.Headertext = "Mitarbeiter"
        Me.mlUser.Location = New System.Drawing.Point(231, 0)
        Me.mlUser.Margin = New System.Windows.Forms.Padding(0)
        Me.mlUser.MinimumSize = New System.Drawing.Size(100, 4)
        Me.mlUser.Name = "mlUser"
        Me.mlUser.Size = New System.Drawing.Size(231, 295)
        Me.mlUser.TabIndex = 9
        '
        'mlManager
        '
        Me.mlManager.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.mlManager.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mlManager.FilterByRight = 0
        Me.mlManager.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mlManager.Headertext = "Verwalter"
        Me.mlManager.Location = New System.Drawing.Point(0, 0)
        Me.mlManager.Margin = New System.Windows.Forms.Padding(0)
        Me.mlManager.MinimumSize = New System.Drawing.Size(100, 4)
        Me.mlManager.Name = "mlManager"
        Me.mlManager.Size = New System.Drawing.Size(231, 295)
        Me.mlManager.TabIndex = 101
        '
        'rlRights
        '
        Me.rlRights.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.rlRights.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rlRights.Headertext = "Rechte"
        Me.rlRights.Location = New System.Drawing.Point(462, 0)
        Me.rlRights.Margin = New System.Windows.Forms.Padding(0)
        Me.rlRights.MinimumSize = New System.Drawing.Size(100, 4)
        Me.rlRights.Name = "rlRights"
        Me.rlRights.Size = New System.Drawing.Size(239, 295)
        Me.rlRights.TabIndex = 10
        '
        'frmManagementRights
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(865, 479)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tsHeader)
        Me.Controls.Add(Me.ssFooter)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.APOTimer
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.Resources.change_password_ok
        Me.MaximizeBox = True
        Me.Name = "frmManagementRights"
        Me.ShowIcon = False
        Me.Text = "Berechtigungen"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.ssFooter, 0)
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHeader As ToolStrip
    Friend WithEvents tscmdCancel As ToolStripButton
    Friend WithEvents tscmdRejectChanges As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tscmdSave As ToolStripButton
    Friend WithEvents tscmdNew As ToolStripButton
    Friend WithEvents tscmdLoeschen As ToolStripButton
    Friend WithEvents tslblFirmaID As ToolStripLabel
    Friend WithEvents ssFooter As StatusStrip
    Friend WithEvents tslblNotSaved As ToolStripStatusLabel
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents dgGroups As DataGridView
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents lblBeschreibung As Label
    Friend WithEvents txtBeschreibung As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents cName As DataGridViewTextBoxColumn
    Friend WithEvents cIsReadOnly As DataGridViewTextBoxColumn
    Friend WithEvents mlUser As MemberList
    Friend WithEvents rlRights As RightsList
    Friend WithEvents tscmdRefresh As ToolStripButton
    Friend WithEvents lblGroupType As Label
    Friend WithEvents cbRightGroupTypes As ComboBox
    Friend WithEvents mlManager As MemberList
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
End Class
