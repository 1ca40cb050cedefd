<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Mailview
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ssMailview = New System.Windows.Forms.StatusStrip()
        Me.sslblMailCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsFilter = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tstxtSearch = New System.Windows.Forms.ToolStripTextBox()
        Me.tscmdHide = New System.Windows.Forms.ToolStripButton()
        Me.cmMail = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.miOpenMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.miMarkRead = New System.Windows.Forms.ToolStripMenuItem()
        Me.miMarkUnread = New System.Windows.Forms.ToolStripMenuItem()
        Me.tDoFilter = New System.Windows.Forms.Timer(Me.components)
        Me.scMain = New System.Windows.Forms.SplitContainer()
        Me.tvFolders = New System.Windows.Forms.TreeView()
        Me.cmFolders = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmFolderUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmFolderDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmFolderSplitter = New System.Windows.Forms.ToolStripSeparator()
        Me.cmFolderNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmFolderEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmFolderDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsFolders = New System.Windows.Forms.ToolStrip()
        Me.lblFolderHeader = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdExpandAll = New System.Windows.Forms.ToolStripButton()
        Me.tscmdCollapseAll = New System.Windows.Forms.ToolStripButton()
        Me.dgMail = New Chronos.DataGridViewX()
        Me.cVon = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEmpfaenger = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cImportant = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cBetreff = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ssMailview.SuspendLayout()
        Me.tsFilter.SuspendLayout()
        Me.cmMail.SuspendLayout()
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scMain.Panel1.SuspendLayout()
        Me.scMain.Panel2.SuspendLayout()
        Me.scMain.SuspendLayout()
        Me.cmFolders.SuspendLayout()
        Me.tsFolders.SuspendLayout()
        CType(Me.dgMail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ssMailview
        '
        Me.ssMailview.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssMailview.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sslblMailCount, Me.ToolStripStatusLabel1})
        Me.ssMailview.Location = New System.Drawing.Point(0, 242)
        Me.ssMailview.Name = "ssMailview"
        Me.ssMailview.Size = New System.Drawing.Size(819, 22)
        Me.ssMailview.SizingGrip = False
        Me.ssMailview.TabIndex = 2
        Me.ssMailview.Text = "StatusStrip1"
        '
        'sslblMailCount
        '
        Me.sslblMailCount.Name = "sslblMailCount"
        Me.sslblMailCount.Size = New System.Drawing.Size(402, 17)
        Me.sslblMailCount.Spring = True
        Me.sslblMailCount.Text = "Nachricht 0 von 0"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(402, 17)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.Text = "Suche öffnen (STRG+F)"
        '
        'tsFilter
        '
        Me.tsFilter.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.tsFilter.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsFilter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.tstxtSearch, Me.tscmdHide})
        Me.tsFilter.Location = New System.Drawing.Point(0, 0)
        Me.tsFilter.Name = "tsFilter"
        Me.tsFilter.Size = New System.Drawing.Size(509, 25)
        Me.tsFilter.TabIndex = 3
        Me.tsFilter.Text = "ToolStrip1"
        Me.tsFilter.Visible = False
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(53, 22)
        Me.ToolStripLabel1.Text = "Suchen"
        '
        'tstxtSearch
        '
        Me.tstxtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tstxtSearch.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.tstxtSearch.Name = "tstxtSearch"
        Me.tstxtSearch.Size = New System.Drawing.Size(150, 25)
        '
        'tscmdHide
        '
        Me.tscmdHide.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdHide.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdHide.Image = My.Resources.ApoM_Icons.emblem_unreadable
        Me.tscmdHide.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdHide.Name = "tscmdHide"
        Me.tscmdHide.Size = New System.Drawing.Size(23, 22)
        Me.tscmdHide.Text = "Ausblenden"
        '
        'cmMail
        '
        Me.cmMail.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cmMail.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miOpenMail, Me.miMarkRead, Me.miMarkUnread})
        Me.cmMail.Name = "cmMail"
        Me.cmMail.Size = New System.Drawing.Size(237, 70)
        '
        'miOpenMail
        '
        Me.miOpenMail.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.miOpenMail.Name = "miOpenMail"
        Me.miOpenMail.Size = New System.Drawing.Size(236, 22)
        Me.miOpenMail.Text = "Öffnen"
        '
        'miMarkRead
        '
        Me.miMarkRead.Name = "miMarkRead"
        Me.miMarkRead.Size = New System.Drawing.Size(236, 22)
        Me.miMarkRead.Text = "Als 'Gelesen' markieren"
        '
        'miMarkUnread
        '
        Me.miMarkUnread.Name = "miMarkUnread"
        Me.miMarkUnread.Size = New System.Drawing.Size(236, 22)
        Me.miMarkUnread.Text = "Als 'Ungelesen' markieren"
        '
        'tDoFilter
        '
        Me.tDoFilter.Interval = 300
        '
        'scMain
        '
        Me.scMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.scMain.Location = New System.Drawing.Point(0, 0)
        Me.scMain.Name = "scMain"
        '
        'scMain.Panel1
        '
        Me.scMain.Panel1.Controls.Add(Me.tvFolders)
        Me.scMain.Panel1.Controls.Add(Me.tsFolders)
        '
        'scMain.Panel2
        '
        Me.scMain.Panel2.Controls.Add(Me.dgMail)
        Me.scMain.Size = New System.Drawing.Size(819, 242)
        Me.scMain.SplitterDistance = 162
        Me.scMain.TabIndex = 4
        '
        'tvFolders
        '
        Me.tvFolders.AllowDrop = True
        Me.tvFolders.ContextMenuStrip = Me.cmFolders
        Me.tvFolders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvFolders.HideSelection = False
        Me.tvFolders.Location = New System.Drawing.Point(0, 25)
        Me.tvFolders.Name = "tvFolders"
        Me.tvFolders.Size = New System.Drawing.Size(162, 217)
        Me.tvFolders.TabIndex = 2
        '
        'cmFolders
        '
        Me.cmFolders.Font = New System.Drawing.Font("Verdana", 9.0!)
        Me.cmFolders.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmFolders.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmFolderUp, Me.cmFolderDown, Me.cmFolderSplitter, Me.cmFolderNew, Me.cmFolderEdit, Me.cmFolderDelete})
        Me.cmFolders.Name = "cmFolders"
        Me.cmFolders.Size = New System.Drawing.Size(239, 140)
        '
        'cmFolderUp
        '
        Me.cmFolderUp.Image = My.Resources.ApoM_Icons.go_up
        Me.cmFolderUp.Name = "cmFolderUp"
        Me.cmFolderUp.Size = New System.Drawing.Size(238, 26)
        Me.cmFolderUp.Text = "Nach oben verschieben"
        '
        'cmFolderDown
        '
        Me.cmFolderDown.Image = My.Resources.ApoM_Icons.go_down
        Me.cmFolderDown.Name = "cmFolderDown"
        Me.cmFolderDown.Size = New System.Drawing.Size(238, 26)
        Me.cmFolderDown.Text = "Nach unten verschieben"
        '
        'cmFolderSplitter
        '
        Me.cmFolderSplitter.Name = "cmFolderSplitter"
        Me.cmFolderSplitter.Size = New System.Drawing.Size(235, 6)
        '
        'cmFolderNew
        '
        Me.cmFolderNew.Image = My.Resources.ApoM_Icons.list_add
        Me.cmFolderNew.Name = "cmFolderNew"
        Me.cmFolderNew.Size = New System.Drawing.Size(238, 26)
        Me.cmFolderNew.Text = "Neuen Ordner erstellen..."
        '
        'cmFolderEdit
        '
        Me.cmFolderEdit.Image = My.Resources.ApoM_Icons.edit
        Me.cmFolderEdit.Name = "cmFolderEdit"
        Me.cmFolderEdit.Size = New System.Drawing.Size(238, 26)
        Me.cmFolderEdit.Text = "Ordner umbenennen..."
        '
        'cmFolderDelete
        '
        Me.cmFolderDelete.Image = My.Resources.ApoM_Icons.edit_delete
        Me.cmFolderDelete.Name = "cmFolderDelete"
        Me.cmFolderDelete.Size = New System.Drawing.Size(238, 26)
        Me.cmFolderDelete.Text = "Ordner löschen"
        '
        'tsFolders
        '
        Me.tsFolders.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.tsFolders.GripMargin = New System.Windows.Forms.Padding(0)
        Me.tsFolders.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsFolders.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblFolderHeader, Me.tscmdExpandAll, Me.tscmdCollapseAll})
        Me.tsFolders.Location = New System.Drawing.Point(0, 0)
        Me.tsFolders.Name = "tsFolders"
        Me.tsFolders.Size = New System.Drawing.Size(162, 25)
        Me.tsFolders.TabIndex = 3
        Me.tsFolders.Text = "ToolStrip1"
        '
        'lblFolderHeader
        '
        Me.lblFolderHeader.Name = "lblFolderHeader"
        Me.lblFolderHeader.Size = New System.Drawing.Size(47, 22)
        Me.lblFolderHeader.Text = "Ordner"
        '
        'tscmdExpandAll
        '
        Me.tscmdExpandAll.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdExpandAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdExpandAll.Image = My.Resources.ApoM_Icons.list_add
        Me.tscmdExpandAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdExpandAll.Name = "tscmdExpandAll"
        Me.tscmdExpandAll.Size = New System.Drawing.Size(23, 22)
        Me.tscmdExpandAll.Text = "+"
        Me.tscmdExpandAll.ToolTipText = "Alle aufklappen"
        '
        'tscmdCollapseAll
        '
        Me.tscmdCollapseAll.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdCollapseAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdCollapseAll.Image = My.Resources.ApoM_Icons.list_remove_red
        Me.tscmdCollapseAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdCollapseAll.Name = "tscmdCollapseAll"
        Me.tscmdCollapseAll.Size = New System.Drawing.Size(23, 22)
        Me.tscmdCollapseAll.Text = "Alle zuklappen"
        '
        'dgMail
        '
        Me.dgMail.AllowUserToAddRows = False
        Me.dgMail.AllowUserToDeleteRows = False
        Me.dgMail.AllowUserToResizeRows = False
        Me.dgMail.BackgroundColor = System.Drawing.Color.White
        Me.dgMail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgMail.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SunkenHorizontal
        Me.dgMail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cVon, Me.cEmpfaenger, Me.cImportant, Me.cBetreff, Me.cDatum})
        Me.dgMail.ContextMenuStrip = Me.cmMail
        Me.dgMail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMail.HighlightColor = System.Drawing.Color.Empty
        Me.dgMail.HighlightIgnoreCols = Nothing
        Me.dgMail.HighlightMode = Chronos.DataGridViewX.HighlightModes.FullRow
        Me.dgMail.HighlightOnMouseOver = True
        Me.dgMail.Location = New System.Drawing.Point(0, 0)
        Me.dgMail.Margin = New System.Windows.Forms.Padding(0)
        Me.dgMail.Name = "dgMail"
        Me.dgMail.ReadOnly = True
        Me.dgMail.RowHeadersVisible = False
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.dgMail.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMail.Size = New System.Drawing.Size(653, 242)
        Me.dgMail.TabIndex = 1
        '
        'cVon
        '
        Me.cVon.DataPropertyName = "SenderName"
        Me.cVon.HeaderText = "Von"
        Me.cVon.MinimumWidth = 80
        Me.cVon.Name = "cVon"
        Me.cVon.ReadOnly = True
        '
        'cEmpfaenger
        '
        Me.cEmpfaenger.DataPropertyName = "ReceiversString"
        Me.cEmpfaenger.HeaderText = "Empfänger"
        Me.cEmpfaenger.MinimumWidth = 80
        Me.cEmpfaenger.Name = "cEmpfaenger"
        Me.cEmpfaenger.ReadOnly = True
        '
        'cImportant
        '
        Me.cImportant.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cImportant.HeaderText = ""
        Me.cImportant.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.cImportant.Name = "cImportant"
        Me.cImportant.ReadOnly = True
        Me.cImportant.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cImportant.Width = 25
        '
        'cBetreff
        '
        Me.cBetreff.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cBetreff.DataPropertyName = "Subject"
        Me.cBetreff.HeaderText = "Betreff"
        Me.cBetreff.MinimumWidth = 120
        Me.cBetreff.Name = "cBetreff"
        Me.cBetreff.ReadOnly = True
        '
        'cDatum
        '
        Me.cDatum.DataPropertyName = "DateCreate"
        Me.cDatum.HeaderText = "Datum"
        Me.cDatum.MinimumWidth = 80
        Me.cDatum.Name = "cDatum"
        Me.cDatum.ReadOnly = True
        Me.cDatum.Width = 140
        '
        'Mailview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.scMain)
        Me.Controls.Add(Me.tsFilter)
        Me.Controls.Add(Me.ssMailview)
        Me.Name = "Mailview"
        Me.Size = New System.Drawing.Size(819, 264)
        Me.ssMailview.ResumeLayout(False)
        Me.ssMailview.PerformLayout()
        Me.tsFilter.ResumeLayout(False)
        Me.tsFilter.PerformLayout()
        Me.cmMail.ResumeLayout(False)
        Me.scMain.Panel1.ResumeLayout(False)
        Me.scMain.Panel1.PerformLayout()
        Me.scMain.Panel2.ResumeLayout(False)
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scMain.ResumeLayout(False)
        Me.cmFolders.ResumeLayout(False)
        Me.tsFolders.ResumeLayout(False)
        Me.tsFolders.PerformLayout()
        CType(Me.dgMail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ssMailview As System.Windows.Forms.StatusStrip
    Friend WithEvents sslblMailCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgMail As Chronos.DataGridViewX
    Friend WithEvents tsFilter As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tstxtSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tscmdHide As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmMail As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents miOpenMail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miMarkRead As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miMarkUnread As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cVon As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cEmpfaenger As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cImportant As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents cBetreff As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDatum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tDoFilter As System.Windows.Forms.Timer
    Friend WithEvents scMain As System.Windows.Forms.SplitContainer
    Friend WithEvents tvFolders As System.Windows.Forms.TreeView
    Friend WithEvents cmFolders As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmFolderNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmFolderEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmFolderDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmFolderSplitter As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmFolderUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmFolderDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsFolders As System.Windows.Forms.ToolStrip
    Friend WithEvents lblFolderHeader As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscmdCollapseAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdExpandAll As System.Windows.Forms.ToolStripButton
End Class
