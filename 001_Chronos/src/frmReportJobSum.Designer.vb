<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmReportJobSum
    Inherits Chronos.ATFormEx

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.tsHead = New System.Windows.Forms.ToolStrip()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdKWBack = New System.Windows.Forms.ToolStripButton()
        Me.tsdpMonth = New DRATEREX.DateSelectorItem()
        Me.cmdKWForward = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblJob = New System.Windows.Forms.ToolStripLabel()
        Me.tscbJob = New System.Windows.Forms.ToolStripComboBox()
        Me.dgDaten = New System.Windows.Forms.DataGridView()
        Me.tsHead.SuspendLayout()
        CType(Me.dgDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHead
        '
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblFirmaID, Me.tscmdRefresh, Me.tscmdPrint, Me.ToolStripSeparator1, Me.cmdKWBack, Me.tsdpMonth, Me.cmdKWForward, Me.ToolStripSeparator2, Me.tslblJob, Me.tscbJob})
        Me.tsHead.Name = "tsHead"
        Me.tsHead.TabIndex = 0
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Text = "&Aktualisieren"
        '
        'tscmdPrint
        '
        Me.tscmdPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrint.Enabled = False
        Me.tscmdPrint.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Text = "&Drucken"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'cmdKWBack
        '
        Me.cmdKWBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdKWBack.Image = My.Resources.ApoM_Icons.go_previous
        Me.cmdKWBack.Name = "cmdKWBack"
        Me.cmdKWBack.Text = "Zurückblättern"
        '
        'tsdpMonth
        '
        Me.tsdpMonth.DateFormat = "MMMM, yyyy"
        Me.tsdpMonth.Image = My.Resources.ApoM_Icons.office_calendar
        Me.tsdpMonth.Name = "tsdpMonth"
        '
        'cmdKWForward
        '
        Me.cmdKWForward.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdKWForward.Image = My.Resources.ApoM_Icons.go_next
        Me.cmdKWForward.Name = "cmdKWForward"
        Me.cmdKWForward.Text = "Vorblättern"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'tslblJob
        '
        Me.tslblJob.Name = "tslblJob"
        Me.tslblJob.Text = "Tätigkeit:"
        '
        'tscbJob
        '
        Me.tscbJob.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbJob.Name = "tscbJob"
        Me.tscbJob.Size = New System.Drawing.Size(200, 23)
        '
        'dgDaten
        '
        Me.dgDaten.AllowUserToAddRows = False
        Me.dgDaten.AllowUserToDeleteRows = False
        Me.dgDaten.AllowUserToResizeRows = False
        Me.dgDaten.BackgroundColor = System.Drawing.Color.White
        Me.dgDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgDaten.Name = "dgDaten"
        Me.dgDaten.ReadOnly = True
        Me.dgDaten.RowHeadersVisible = False
        Me.dgDaten.TabIndex = 1
        '
        'frmReportJobSum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 565)
        Me.Controls.Add(Me.dgDaten)
        Me.Controls.Add(Me.tsHead)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Global.Base.ATForm.ATFormBorderStyle.SubDialogBorder
        Me.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.MaximizeBox = True
        Me.Name = "frmReportJobSum"
        Me.Text = "Tätigkeitssummen"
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
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdKWBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsdpMonth As DRATEREX.DateSelectorItem
    Friend WithEvents cmdKWForward As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblJob As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscbJob As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents dgDaten As System.Windows.Forms.DataGridView
End Class
