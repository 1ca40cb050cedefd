<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmKVSettings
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
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdNew = New System.Windows.Forms.ToolStripButton()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdLoeschen = New System.Windows.Forms.ToolStripButton()
        Me.tscmdSave = New System.Windows.Forms.ToolStripButton()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.lbKV = New System.Windows.Forms.ListBox()
        Me.dgParams = New System.Windows.Forms.DataGridView()
        Me.cParam = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsHeader.SuspendLayout()
        CType(Me.dgParams, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdNew, Me.tscmdRefresh, Me.tscmdLoeschen, Me.tscmdSave, Me.tslblFirmaID})
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.TabIndex = 2
        '
        'tscmdNew
        '
        Me.tscmdNew.Image = My.Resources.ApoM_Icons.list_add
        Me.tscmdNew.Name = "tscmdNew"
        Me.tscmdNew.Text = "&Neue Vorlage"
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Text = "&Aktualisieren"
        '
        'tscmdLoeschen
        '
        Me.tscmdLoeschen.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdLoeschen.Image = My.Resources.ApoM_Icons.edit_delete
        Me.tscmdLoeschen.Name = "tscmdLoeschen"
        Me.tscmdLoeschen.Text = "&Löschen"
        '
        'tscmdSave
        '
        Me.tscmdSave.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdSave.Image = My.Resources.ApoM_Icons.document_save
        Me.tscmdSave.Name = "tscmdSave"
        Me.tscmdSave.Text = "&Speichern"
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        '
        'lbKV
        '
        Me.lbKV.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbKV.IntegralHeight = False
        Me.lbKV.Name = "lbKV"
        Me.lbKV.Size = New System.Drawing.Size(220, 400)
        Me.lbKV.TabIndex = 0
        '
        'dgParams
        '
        Me.dgParams.AllowUserToAddRows = False
        Me.dgParams.AllowUserToDeleteRows = False
        Me.dgParams.BackgroundColor = System.Drawing.Color.White
        Me.dgParams.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cParam, Me.cValue})
        Me.dgParams.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgParams.Name = "dgParams"
        Me.dgParams.RowHeadersVisible = False
        Me.dgParams.TabIndex = 1
        '
        'cParam
        '
        Me.cParam.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cParam.HeaderText = "Parameter"
        Me.cParam.Name = "cParam"
        Me.cParam.ReadOnly = True
        '
        'cValue
        '
        Me.cValue.HeaderText = "Wert"
        Me.cValue.Name = "cValue"
        Me.cValue.Width = 160
        '
        'frmKVSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Controls.Add(Me.dgParams)
        Me.Controls.Add(Me.lbKV)
        Me.Controls.Add(Me.tsHeader)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Sizeable
        Me.Image = My.Resources.ApoM_Icons.preferences_system
        Me.Name = "frmKVSettings"
        Me.Text = "Arbeitszeit-Parameter"
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.lbKV, 0)
        Me.Controls.SetChildIndex(Me.dgParams, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        CType(Me.dgParams, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdLoeschen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslblFirmaID As System.Windows.Forms.ToolStripLabel
    Friend WithEvents lbKV As System.Windows.Forms.ListBox
    Friend WithEvents dgParams As System.Windows.Forms.DataGridView
    Friend WithEvents cParam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cValue As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
