<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUrlaubsliste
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUrlaubsliste))
        Me.tsHead = New System.Windows.Forms.ToolStrip()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiOptionen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.miShowSignatureCol = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.pbBW = New System.Windows.Forms.ToolStripProgressBar()
        Me.tscmdBWStop = New System.Windows.Forms.ToolStripButton()
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.tsdpDate = New DRATEREX.DateSelectorItem()
        Me.tscmdShowConsumtionAfterStichtag = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.tscbTrunkYear = New System.Windows.Forms.ToolStripComboBox()
        Me.dgUrlaubsliste = New System.Windows.Forms.DataGridView()
        Me.bwSums = New System.ComponentModel.BackgroundWorker()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsHead.SuspendLayout()
        Me.tsTools.SuspendLayout()
        CType(Me.dgUrlaubsliste, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHead
        '
        Me.tsHead.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblFirmaID, Me.ToolStripSeparator2, Me.tsmiOptionen, Me.tscmdRefresh, Me.tscmdPrint, Me.ToolStripSeparator1, Me.pbBW, Me.tscmdBWStop})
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'tsmiOptionen
        '
        Me.tsmiOptionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miShowSignatureCol})
        Me.tsmiOptionen.Image = My.Resources.ApoM_Icons.emblem_system
        Me.tsmiOptionen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmiOptionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiOptionen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiOptionen.Name = "tsmiOptionen"
        Me.tsmiOptionen.Size = New System.Drawing.Size(45, 36)
        Me.tsmiOptionen.Text = "&Optionen"
        Me.tsmiOptionen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'miShowSignatureCol
        '
        Me.miShowSignatureCol.CheckOnClick = True
        Me.miShowSignatureCol.Name = "miShowSignatureCol"
        Me.miShowSignatureCol.Size = New System.Drawing.Size(275, 22)
        Me.miShowSignatureCol.Text = "Spalte 'Unterschriften' anzeigen"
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
        'pbBW
        '
        Me.pbBW.Margin = New System.Windows.Forms.Padding(3, 7, 3, 7)
        Me.pbBW.Name = "pbBW"
        Me.pbBW.Size = New System.Drawing.Size(100, 25)
        Me.pbBW.Step = 1
        Me.pbBW.Visible = False
        '
        'tscmdBWStop
        '
        Me.tscmdBWStop.Image = My.Resources.ApoM_Icons.process_stop
        Me.tscmdBWStop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdBWStop.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdBWStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdBWStop.Name = "tscmdBWStop"
        Me.tscmdBWStop.Size = New System.Drawing.Size(153, 36)
        Me.tscmdBWStop.Text = "&Laden abbrechen"
        Me.tscmdBWStop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tscmdBWStop.Visible = False
        '
        'tsTools
        '
        Me.tsTools.AutoSize = False
        Me.tsTools.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsTools.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.tsdpDate, Me.tscmdShowConsumtionAfterStichtag, Me.ToolStripSeparator3, Me.ToolStripLabel2, Me.tscbTrunkYear})
        Me.tsTools.Location = New System.Drawing.Point(3, 69)
        Me.tsTools.Name = "tsTools"
        Me.tsTools.Size = New System.Drawing.Size(958, 25)
        Me.tsTools.TabIndex = 87
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Image = My.Resources.ApoM_Icons.office_calendar
        Me.ToolStripLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(79, 22)
        Me.ToolStripLabel1.Text = "Stichtag:"
        Me.ToolStripLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tsdpDate
        '
        Me.tsdpDate.DateFormat = "dd.MM.yyyy"
        Me.tsdpDate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsdpDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdpDate.Name = "tsdpDate"
        Me.tsdpDate.Size = New System.Drawing.Size(92, 22)
        Me.tsdpDate.Text = "13.08.2017"
        '
        'tscmdShowConsumtionAfterStichtag
        '
        Me.tscmdShowConsumtionAfterStichtag.Checked = True
        Me.tscmdShowConsumtionAfterStichtag.CheckOnClick = True
        Me.tscmdShowConsumtionAfterStichtag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tscmdShowConsumtionAfterStichtag.Image = My.Resources.Resources.CheckedTrue
        Me.tscmdShowConsumtionAfterStichtag.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdShowConsumtionAfterStichtag.Name = "tscmdShowConsumtionAfterStichtag"
        Me.tscmdShowConsumtionAfterStichtag.Size = New System.Drawing.Size(326, 22)
        Me.tscmdShowConsumtionAfterStichtag.Text = "Verbrauch/Turnus nach Stichtag miteinbeziehen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(123, 22)
        Me.ToolStripLabel2.Text = "Ende aliquotieren:"
        '
        'tscbTrunkYear
        '
        Me.tscbTrunkYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbTrunkYear.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tscbTrunkYear.Name = "tscbTrunkYear"
        Me.tscbTrunkYear.Size = New System.Drawing.Size(130, 25)
        '
        'dgUrlaubsliste
        '
        Me.dgUrlaubsliste.AllowUserToAddRows = False
        Me.dgUrlaubsliste.AllowUserToDeleteRows = False
        Me.dgUrlaubsliste.AllowUserToResizeRows = False
        Me.dgUrlaubsliste.BackgroundColor = System.Drawing.Color.White
        Me.dgUrlaubsliste.ColumnHeadersHeight = 46
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgUrlaubsliste.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgUrlaubsliste.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgUrlaubsliste.Location = New System.Drawing.Point(3, 94)
        Me.dgUrlaubsliste.Name = "dgUrlaubsliste"
        Me.dgUrlaubsliste.ReadOnly = True
        Me.dgUrlaubsliste.RowHeadersVisible = False
        Me.dgUrlaubsliste.Size = New System.Drawing.Size(958, 279)
        Me.dgUrlaubsliste.TabIndex = 88
        '
        'bwSums
        '
        Me.bwSums.WorkerReportsProgress = True
        Me.bwSums.WorkerSupportsCancellation = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(3, 373)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(958, 22)
        Me.StatusStrip1.TabIndex = 89
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(500, 17)
        Me.ToolStripStatusLabel1.Text = "Bei deaktivierter, automatischer Urlaubsberechung eines Mitarbeiters wird 'N/A' a" & _
    "ngezeigt."
        '
        'frmUrlaubsliste
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 398)
        Me.Controls.Add(Me.dgUrlaubsliste)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.tsTools)
        Me.Controls.Add(Me.tsHead)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.basic_deaktiviert
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.MaximizeBox = True
        Me.Name = "frmUrlaubsliste"
        Me.Text = "Urlaubskonten Liste"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHead, 0)
        Me.Controls.SetChildIndex(Me.tsTools, 0)
        Me.Controls.SetChildIndex(Me.StatusStrip1, 0)
        Me.Controls.SetChildIndex(Me.dgUrlaubsliste, 0)
        Me.tsHead.ResumeLayout(False)
        Me.tsHead.PerformLayout()
        Me.tsTools.ResumeLayout(False)
        Me.tsTools.PerformLayout()
        CType(Me.dgUrlaubsliste, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHead As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblFirmaID As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscmdPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents dgUrlaubsliste As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsdpDate As DRATEREX.DateSelectorItem
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents bwSums As System.ComponentModel.BackgroundWorker
    Friend WithEvents tscmdBWStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pbBW As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tsmiOptionen As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents miShowSignatureCol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscbTrunkYear As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tscmdShowConsumtionAfterStichtag As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
End Class
