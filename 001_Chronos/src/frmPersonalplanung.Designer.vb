<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPersonalplanung
    Inherits Chronos.ATFormEx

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPersonalplanung))
        Me.tsMitarbeiter = New System.Windows.Forms.ToolStrip()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdLoad = New System.Windows.Forms.ToolStripButton()
        Me.dgReporting = New Chronos.DataGridViewX()
        Me.cResult = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cTask = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pbProgress = New System.Windows.Forms.ProgressBar()
        Me.tsMitarbeiter.SuspendLayout()
        CType(Me.dgReporting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsMitarbeiter
        '
        Me.tsMitarbeiter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsMitarbeiter.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsMitarbeiter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblFirmaID, Me.tscmdImport, Me.ToolStripSeparator1, Me.tscmdLoad})
        Me.tsMitarbeiter.Location = New System.Drawing.Point(3, 30)
        Me.tsMitarbeiter.Name = "tsMitarbeiter"
        Me.tsMitarbeiter.Size = New System.Drawing.Size(617, 39)
        Me.tsMitarbeiter.TabIndex = 85
        Me.tsMitarbeiter.Text = "ToolStrip1"
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        Me.tslblFirmaID.Size = New System.Drawing.Size(48, 36)
        Me.tslblFirmaID.Text = "BNr"
        '
        'tscmdImport
        '
        Me.tscmdImport.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdImport.Image = My.Resources.ApoM_Icons.document_save
        Me.tscmdImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdImport.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdImport.Name = "tscmdImport"
        Me.tscmdImport.Size = New System.Drawing.Size(117, 36)
        Me.tscmdImport.Text = "Importieren"
        Me.tscmdImport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tscmdLoad
        '
        Me.tscmdLoad.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdLoad.Image = My.Resources.ApoM_Icons.document_open
        Me.tscmdLoad.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdLoad.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdLoad.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdLoad.Name = "tscmdLoad"
        Me.tscmdLoad.Size = New System.Drawing.Size(132, 36)
        Me.tscmdLoad.Text = "Datei öffnen..."
        Me.tscmdLoad.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgReporting
        '
        Me.dgReporting.AllowUserToAddRows = False
        Me.dgReporting.AllowUserToDeleteRows = False
        Me.dgReporting.BackgroundColor = System.Drawing.Color.White
        Me.dgReporting.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgReporting.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgReporting.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cResult, Me.cTask, Me.cDesc, Me.cCount})
        Me.dgReporting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgReporting.HighlightColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgReporting.HighlightIgnoreCols = Nothing
        Me.dgReporting.HighlightMode = Chronos.DataGridViewX.HighlightModes.FullRow
        Me.dgReporting.HighlightOnMouseOver = True
        Me.dgReporting.Location = New System.Drawing.Point(3, 69)
        Me.dgReporting.Name = "dgReporting"
        Me.dgReporting.ReadOnly = True
        Me.dgReporting.RowHeadersVisible = False
        Me.dgReporting.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgReporting.Size = New System.Drawing.Size(617, 230)
        Me.dgReporting.TabIndex = 86
        '
        'cResult
        '
        Me.cResult.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cResult.HeaderText = ""
        Me.cResult.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.cResult.Name = "cResult"
        Me.cResult.ReadOnly = True
        Me.cResult.Width = 5
        '
        'cTask
        '
        Me.cTask.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cTask.HeaderText = "Aktion"
        Me.cTask.Name = "cTask"
        Me.cTask.ReadOnly = True
        Me.cTask.Width = 71
        '
        'cDesc
        '
        Me.cDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cDesc.HeaderText = "Beschreibung"
        Me.cDesc.Name = "cDesc"
        Me.cDesc.ReadOnly = True
        '
        'cCount
        '
        Me.cCount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cCount.HeaderText = "Anzahl"
        Me.cCount.Name = "cCount"
        Me.cCount.ReadOnly = True
        Me.cCount.Width = 74
        '
        'pbProgress
        '
        Me.pbProgress.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pbProgress.Location = New System.Drawing.Point(3, 264)
        Me.pbProgress.Name = "pbProgress"
        Me.pbProgress.Size = New System.Drawing.Size(617, 35)
        Me.pbProgress.TabIndex = 87
        Me.pbProgress.Visible = False
        '
        'frmPersonalplanung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(623, 302)
        Me.Controls.Add(Me.pbProgress)
        Me.Controls.Add(Me.dgReporting)
        Me.Controls.Add(Me.tsMitarbeiter)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.document_open
        Me.Name = "frmPersonalplanung"
        Me.Text = "Daten für Personalplanung importieren"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsMitarbeiter, 0)
        Me.Controls.SetChildIndex(Me.dgReporting, 0)
        Me.Controls.SetChildIndex(Me.pbProgress, 0)
        Me.tsMitarbeiter.ResumeLayout(False)
        Me.tsMitarbeiter.PerformLayout()
        CType(Me.dgReporting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsMitarbeiter As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblFirmaID As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscmdImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgReporting As Chronos.DataGridViewX
    Friend WithEvents cResult As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents cTask As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents pbProgress As ProgressBar
End Class
