<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RightsList
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdInfo = New System.Windows.Forms.ToolStripButton()
        Me.tslblHeadertext = New System.Windows.Forms.ToolStripLabel()
        Me.tvData = New System.Windows.Forms.TreeView()
        Me.tsHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.tscmdInfo, Me.tslblHeadertext})
        Me.tsHeader.Location = New System.Drawing.Point(0, 0)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(211, 25)
        Me.tsHeader.TabIndex = 3
        Me.tsHeader.Text = "ToolStrip1"
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.edit_undo
        Me.tscmdRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Size = New System.Drawing.Size(23, 22)
        Me.tscmdRefresh.Text = "Rückgängig"
        '
        'tscmdInfo
        '
        Me.tscmdInfo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdInfo.Image = My.Resources.ApoM_Icons.help_browser
        Me.tscmdInfo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdInfo.Name = "tscmdInfo"
        Me.tscmdInfo.Size = New System.Drawing.Size(23, 22)
        Me.tscmdInfo.Text = "Debug-Info"
        Me.tscmdInfo.Visible = False
        '
        'tslblHeadertext
        '
        Me.tslblHeadertext.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblHeadertext.Name = "tslblHeadertext"
        Me.tslblHeadertext.Size = New System.Drawing.Size(52, 22)
        Me.tslblHeadertext.Text = "Rechte"
        '
        'tvData
        '
        Me.tvData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvData.CheckBoxes = True
        Me.tvData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvData.Location = New System.Drawing.Point(0, 25)
        Me.tvData.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.tvData.Name = "tvData"
        Me.tvData.Size = New System.Drawing.Size(211, 188)
        Me.tvData.TabIndex = 4
        '
        'RightsList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.tvData)
        Me.Controls.Add(Me.tsHeader)
        Me.Name = "RightsList"
        Me.Size = New System.Drawing.Size(211, 213)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHeader As ToolStrip
    Friend WithEvents tslblHeadertext As ToolStripLabel
    Friend WithEvents tvData As TreeView
    Friend WithEvents tscmdInfo As ToolStripButton
    Friend WithEvents tscmdRefresh As ToolStripButton
End Class
