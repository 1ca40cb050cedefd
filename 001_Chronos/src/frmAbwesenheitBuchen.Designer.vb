<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAbwesenheitBuchen
    Inherits ATFormEx

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.dgAbwBuchen = New System.Windows.Forms.DataGridView()
        Me.cMAName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBeginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEnde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cGrund = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKommentar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cStatusFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdBuchen = New System.Windows.Forms.ToolStripButton()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        CType(Me.dgAbwBuchen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgAbwBuchen
        '
        Me.dgAbwBuchen.AllowUserToAddRows = False
        Me.dgAbwBuchen.AllowUserToDeleteRows = False
        Me.dgAbwBuchen.AllowUserToResizeRows = False
        Me.dgAbwBuchen.BackgroundColor = System.Drawing.Color.White
        Me.dgAbwBuchen.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgAbwBuchen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cMAName, Me.cBeginn, Me.cEnde, Me.cGrund, Me.cKommentar, Me.cStatusFull})
        Me.dgAbwBuchen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAbwBuchen.Name = "dgAbwBuchen"
        Me.dgAbwBuchen.ReadOnly = True
        Me.dgAbwBuchen.RowHeadersVisible = False
        Me.dgAbwBuchen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgAbwBuchen.TabIndex = 0
        '
        'cMAName
        '
        Me.cMAName.DataPropertyName = "m_Name"
        Me.cMAName.HeaderText = "Mitarbeiter"
        Me.cMAName.Name = "cMAName"
        '
        'cBeginn
        '
        Me.cBeginn.DataPropertyName = "sz_Beginn"
        Me.cBeginn.DefaultCellStyle.Format = "d"
        Me.cBeginn.HeaderText = "Beginn"
        Me.cBeginn.Name = "cBeginn"
        '
        'cEnde
        '
        Me.cEnde.DataPropertyName = "sz_Ende"
        Me.cEnde.DefaultCellStyle.Format = "d"
        Me.cEnde.HeaderText = "Ende"
        Me.cEnde.Name = "cEnde"
        '
        'cGrund
        '
        Me.cGrund.DataPropertyName = "sz_Grund"
        Me.cGrund.HeaderText = "Grund"
        Me.cGrund.Name = "cGrund"
        '
        'cKommentar
        '
        Me.cKommentar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cKommentar.DataPropertyName = "sz_Kommentar"
        Me.cKommentar.HeaderText = "Kommentar"
        Me.cKommentar.MinimumWidth = 100
        Me.cKommentar.Name = "cKommentar"
        '
        'cStatusFull
        '
        Me.cStatusFull.DataPropertyName = "StatusFull"
        Me.cStatusFull.HeaderText = "Status"
        Me.cStatusFull.Name = "cStatusFull"
        '
        'tsHeader
        '
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.tscmdBuchen, Me.tslblFirmaID})
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.TabIndex = 1
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Text = "&Aktualisieren"
        '
        'tscmdBuchen
        '
        Me.tscmdBuchen.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdBuchen.Image = My.Resources.ApoM_Icons.office_calendar_book
        Me.tscmdBuchen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdBuchen.Name = "tscmdBuchen"
        Me.tscmdBuchen.Text = "Ausgewählte &buchen"
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        '
        'frmAbwesenheitBuchen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(860, 420)
        Me.Controls.Add(Me.dgAbwBuchen)
        Me.Controls.Add(Me.tsHeader)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.RibbonWithIcon
        Me.Image = My.Resources.ApoM_Icons.office_calendar_book
        Me.MaximizeBox = True
        Me.Name = "frmAbwesenheitBuchen"
        Me.Text = "Bestätigte Abwesenheiten nachbuchen"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.dgAbwBuchen, 0)
        CType(Me.dgAbwBuchen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgAbwBuchen As System.Windows.Forms.DataGridView
    Friend WithEvents cMAName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cBeginn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cEnde As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cGrund As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cKommentar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cStatusFull As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdBuchen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslblFirmaID As System.Windows.Forms.ToolStripLabel
End Class
