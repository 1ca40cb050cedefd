<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditionCompare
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
        Me.lblCurrent = New System.Windows.Forms.Label()
        Me.dgEditions = New System.Windows.Forms.DataGridView()
        Me.cFunktion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cStandard = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cProfessional = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEnterprise = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdClose = New System.Windows.Forms.Button()
        CType(Me.dgEditions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCurrent
        '
        Me.lblCurrent.AutoSize = True
        Me.lblCurrent.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrent.Location = New System.Drawing.Point(12, 40)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(0, 14)
        Me.lblCurrent.TabIndex = 0
        '
        'dgEditions
        '
        Me.dgEditions.AllowUserToAddRows = False
        Me.dgEditions.AllowUserToDeleteRows = False
        Me.dgEditions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgEditions.BackgroundColor = System.Drawing.Color.White
        Me.dgEditions.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cFunktion, Me.cStandard, Me.cProfessional, Me.cEnterprise})
        Me.dgEditions.Location = New System.Drawing.Point(12, 64)
        Me.dgEditions.Name = "dgEditions"
        Me.dgEditions.ReadOnly = True
        Me.dgEditions.RowHeadersVisible = False
        Me.dgEditions.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgEditions.Size = New System.Drawing.Size(660, 380)
        Me.dgEditions.TabIndex = 1
        '
        'cFunktion
        '
        Me.cFunktion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cFunktion.HeaderText = "Funktion"
        Me.cFunktion.Name = "cFunktion"
        '
        'cStandard
        '
        Me.cStandard.HeaderText = "Standard"
        Me.cStandard.Name = "cStandard"
        Me.cStandard.Width = 100
        '
        'cProfessional
        '
        Me.cProfessional.HeaderText = "Professional"
        Me.cProfessional.Name = "cProfessional"
        Me.cProfessional.Width = 100
        '
        'cEnterprise
        '
        Me.cEnterprise.HeaderText = "Enterprise"
        Me.cEnterprise.Name = "cEnterprise"
        Me.cEnterprise.Width = 100
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(558, 452)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(114, 36)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "&Schließen"
        Me.cmdClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmEditionCompare
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(684, 500)
        Me.Controls.Add(Me.lblCurrent)
        Me.Controls.Add(Me.dgEditions)
        Me.Controls.Add(Me.cmdClose)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Dialog
        Me.Image = My.Resources.ApoM_Icons.view_switch
        Me.Name = "frmEditionCompare"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editionen im Vergleich"
        CType(Me.dgEditions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents dgEditions As System.Windows.Forms.DataGridView
    Friend WithEvents cFunktion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cStandard As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cProfessional As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cEnterprise As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
