<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MemberListV2
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRejectChanges = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tscmdDel = New System.Windows.Forms.ToolStripButton()
        Me.tscmdAdd = New System.Windows.Forms.ToolStripButton()
        Me.tslblHeader = New System.Windows.Forms.ToolStripLabel()
        Me.dgData = New System.Windows.Forms.DataGridView()
        Me.cNachname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVorname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFiller = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsHeader.SuspendLayout()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRejectChanges, Me.ToolStripSeparator1, Me.tscmdDel, Me.tscmdAdd, Me.tslblHeader})
        Me.tsHeader.Location = New System.Drawing.Point(0, 0)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(215, 25)
        Me.tsHeader.TabIndex = 5
        Me.tsHeader.Text = "ToolStrip1"
        '
        'tscmdRejectChanges
        '
        Me.tscmdRejectChanges.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRejectChanges.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdRejectChanges.Image = My.Resources.ApoM_Icons.edit_undo
        Me.tscmdRejectChanges.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRejectChanges.Name = "tscmdRejectChanges"
        Me.tscmdRejectChanges.Size = New System.Drawing.Size(23, 22)
        Me.tscmdRejectChanges.Text = "Rückgängig"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tscmdDel
        '
        Me.tscmdDel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdDel.Image = My.Resources.ApoM_Icons.list_remove_red
        Me.tscmdDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdDel.Name = "tscmdDel"
        Me.tscmdDel.Size = New System.Drawing.Size(23, 22)
        Me.tscmdDel.Text = "&Entfernen"
        '
        'tscmdAdd
        '
        Me.tscmdAdd.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdAdd.Image = My.Resources.ApoM_Icons.list_add
        Me.tscmdAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdAdd.Name = "tscmdAdd"
        Me.tscmdAdd.Size = New System.Drawing.Size(23, 22)
        Me.tscmdAdd.Text = "&Hinzufügen"
        '
        'tslblHeader
        '
        Me.tslblHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblHeader.Name = "tslblHeader"
        Me.tslblHeader.Size = New System.Drawing.Size(90, 22)
        Me.tslblHeader.Text = "Beschriftung"
        '
        'dgData
        '
        Me.dgData.AllowUserToAddRows = False
        Me.dgData.AllowUserToDeleteRows = False
        Me.dgData.AllowUserToResizeRows = False
        Me.dgData.BackgroundColor = System.Drawing.Color.White
        Me.dgData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgData.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cNachname, Me.cVorname, Me.cFiller})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgData.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgData.Location = New System.Drawing.Point(0, 25)
        Me.dgData.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.dgData.Name = "dgData"
        Me.dgData.ReadOnly = True
        Me.dgData.RowHeadersVisible = False
        Me.dgData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgData.Size = New System.Drawing.Size(215, 202)
        Me.dgData.TabIndex = 6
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
        'cFiller
        '
        Me.cFiller.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cFiller.HeaderText = ""
        Me.cFiller.MinimumWidth = 2
        Me.cFiller.Name = "cFiller"
        Me.cFiller.ReadOnly = True
        '
        'MemberList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.dgData)
        Me.Controls.Add(Me.tsHeader)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "MemberList"
        Me.Size = New System.Drawing.Size(215, 227)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslblHeader As System.Windows.Forms.ToolStripLabel
    Friend WithEvents dgData As System.Windows.Forms.DataGridView
    Friend WithEvents cNachname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cVorname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cFiller As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tscmdRejectChanges As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator

End Class
