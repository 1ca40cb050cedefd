<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSollBetweenDates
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSollBetweenDates))
        Me.tsHead = New System.Windows.Forms.ToolStrip()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdKWBack = New System.Windows.Forms.ToolStripButton()
        Me.tsdpMonth = New DRATEREX.DateSelectorItem()
        Me.cmdKWForward = New System.Windows.Forms.ToolStripButton()
        Me.tsckShowNulls = New System.Windows.Forms.ToolStripButton()
        Me.dgDaten = New System.Windows.Forms.DataGridView()
        Me.tsHead.SuspendLayout()
        CType(Me.dgDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHead
        '
        Me.tsHead.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblFirmaID, Me.tscmdRefresh, Me.tscmdPrint, Me.ToolStripSeparator1, Me.cmdKWBack, Me.tsdpMonth, Me.cmdKWForward, Me.tsckShowNulls})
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
        'tsckShowNulls
        '
        Me.tsckShowNulls.Checked = True
        Me.tsckShowNulls.CheckOnClick = True
        Me.tsckShowNulls.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsckShowNulls.Image = My.Resources.Resources.CheckedTrue
        Me.tsckShowNulls.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsckShowNulls.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsckShowNulls.Name = "tsckShowNulls"
        Me.tsckShowNulls.Size = New System.Drawing.Size(109, 36)
        Me.tsckShowNulls.Text = "Null anzeigen"
        '
        'dgDaten
        '
        Me.dgDaten.AllowUserToAddRows = False
        Me.dgDaten.AllowUserToDeleteRows = False
        Me.dgDaten.AllowUserToResizeRows = False
        Me.dgDaten.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDaten.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgDaten.Location = New System.Drawing.Point(3, 69)
        Me.dgDaten.Name = "dgDaten"
        Me.dgDaten.ReadOnly = True
        Me.dgDaten.RowHeadersVisible = False
        Me.dgDaten.Size = New System.Drawing.Size(958, 493)
        Me.dgDaten.TabIndex = 88
        '
        'frmSollBetweenDates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 565)
        Me.Controls.Add(Me.dgDaten)
        Me.Controls.Add(Me.tsHead)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Fixed
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.MaximizeBox = True
        Me.Name = "frmSollBetweenDates"
        Me.Text = "Monatliche Sollstunden"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHead, 0)
        Me.Controls.SetChildIndex(Me.dgDaten, 0)
        Me.tsHead.ResumeLayout(False)
        Me.tsHead.PerformLayout()
        CType(Me.dgDaten, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents tsckShowNulls As System.Windows.Forms.ToolStripButton
End Class
