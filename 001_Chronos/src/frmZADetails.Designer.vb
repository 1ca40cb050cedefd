<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmZADetails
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
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblDate = New System.Windows.Forms.ToolStripLabel()
        Me.tsdpDate = New DRATEREX.DateSelectorItem()
        Me.tsckAuto = New System.Windows.Forms.ToolStripButton()
        Me.dgDetails = New System.Windows.Forms.DataGridView()
        Me.ssFooter = New System.Windows.Forms.StatusStrip()
        Me.sslblSaldo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sslblForecast = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsHead.SuspendLayout()
        CType(Me.dgDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHead
        '
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblUsername, Me.tscmdRefresh, Me.tscmdPrint, Me.ToolStripSeparator1, Me.tslblDate, Me.tsdpDate, Me.tsckAuto})
        Me.tsHead.Name = "tsHead"
        Me.tsHead.TabIndex = 0
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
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
        'tslblDate
        '
        Me.tslblDate.Name = "tslblDate"
        Me.tslblDate.Text = "Prognose bis:"
        '
        'tsdpDate
        '
        Me.tsdpDate.Enabled = False
        Me.tsdpDate.Image = My.Resources.ApoM_Icons.office_calendar
        Me.tsdpDate.Name = "tsdpDate"
        '
        'tsckAuto
        '
        Me.tsckAuto.Checked = True
        Me.tsckAuto.CheckOnClick = True
        Me.tsckAuto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsckAuto.Name = "tsckAuto"
        Me.tsckAuto.Text = "Automatisch"
        Me.tsckAuto.ToolTipText = "Bis zum letzten bekannten Eintrag (Abweichung, Abwesenheit, Buchung) oder zum Austritt"
        '
        'dgDetails
        '
        Me.dgDetails.AllowUserToAddRows = False
        Me.dgDetails.AllowUserToDeleteRows = False
        Me.dgDetails.AllowUserToResizeRows = False
        Me.dgDetails.BackgroundColor = System.Drawing.Color.White
        Me.dgDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgDetails.Name = "dgDetails"
        Me.dgDetails.ReadOnly = True
        Me.dgDetails.RowHeadersVisible = False
        Me.dgDetails.TabIndex = 1
        '
        'ssFooter
        '
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sslblSaldo, Me.sslblForecast})
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.TabIndex = 2
        '
        'sslblSaldo
        '
        Me.sslblSaldo.Name = "sslblSaldo"
        '
        'sslblForecast
        '
        Me.sslblForecast.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sslblForecast.Name = "sslblForecast"
        '
        'frmZADetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 480)
        Me.Controls.Add(Me.dgDetails)
        Me.Controls.Add(Me.ssFooter)
        Me.Controls.Add(Me.tsHead)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Global.Base.ATForm.ATFormBorderStyle.SubDialogBorder
        Me.Image = My.Resources.ApoM_Icons.preferences_system_windows
        Me.MaximizeBox = True
        Me.Name = "frmZADetails"
        Me.Text = "Zeitsaldo vorausberechnen"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHead, 0)
        Me.Controls.SetChildIndex(Me.ssFooter, 0)
        Me.Controls.SetChildIndex(Me.dgDetails, 0)
        Me.tsHead.ResumeLayout(False)
        Me.tsHead.PerformLayout()
        CType(Me.dgDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHead As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblUsername As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblDate As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsdpDate As DRATEREX.DateSelectorItem
    Friend WithEvents tsckAuto As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgDetails As System.Windows.Forms.DataGridView
    Friend WithEvents ssFooter As System.Windows.Forms.StatusStrip
    Friend WithEvents sslblSaldo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sslblForecast As System.Windows.Forms.ToolStripStatusLabel
End Class
