<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTurnusTemplate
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
        Me.lblMitarbeiter = New System.Windows.Forms.Label()
        Me.cbMitarbeiter = New System.Windows.Forms.ComboBox()
        Me.dgTurnusse = New System.Windows.Forms.DataGridView()
        Me.cBeginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cRythmus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cWochenstunden = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        CType(Me.dgTurnusse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMitarbeiter
        '
        Me.lblMitarbeiter.AutoSize = True
        Me.lblMitarbeiter.Location = New System.Drawing.Point(12, 45)
        Me.lblMitarbeiter.Name = "lblMitarbeiter"
        Me.lblMitarbeiter.Size = New System.Drawing.Size(73, 14)
        Me.lblMitarbeiter.TabIndex = 0
        Me.lblMitarbeiter.Text = "Mitarbeiter"
        '
        'cbMitarbeiter
        '
        Me.cbMitarbeiter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbMitarbeiter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMitarbeiter.Location = New System.Drawing.Point(100, 42)
        Me.cbMitarbeiter.Name = "cbMitarbeiter"
        Me.cbMitarbeiter.Size = New System.Drawing.Size(288, 22)
        Me.cbMitarbeiter.TabIndex = 1
        '
        'dgTurnusse
        '
        Me.dgTurnusse.AllowUserToAddRows = False
        Me.dgTurnusse.AllowUserToDeleteRows = False
        Me.dgTurnusse.AllowUserToResizeRows = False
        Me.dgTurnusse.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgTurnusse.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgTurnusse.BackgroundColor = System.Drawing.Color.White
        Me.dgTurnusse.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cBeginn, Me.cRythmus, Me.cWochenstunden})
        Me.dgTurnusse.Location = New System.Drawing.Point(12, 74)
        Me.dgTurnusse.MultiSelect = False
        Me.dgTurnusse.Name = "dgTurnusse"
        Me.dgTurnusse.ReadOnly = True
        Me.dgTurnusse.RowHeadersVisible = False
        Me.dgTurnusse.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTurnusse.Size = New System.Drawing.Size(376, 200)
        Me.dgTurnusse.TabIndex = 2
        '
        'cBeginn
        '
        Me.cBeginn.DataPropertyName = "Beginn"
        Me.cBeginn.DefaultCellStyle.Format = "d"
        Me.cBeginn.HeaderText = "Gültig ab"
        Me.cBeginn.Name = "cBeginn"
        '
        'cRythmus
        '
        Me.cRythmus.DataPropertyName = "Rythmus"
        Me.cRythmus.HeaderText = "Wochen"
        Me.cRythmus.Name = "cRythmus"
        '
        'cWochenstunden
        '
        Me.cWochenstunden.DataPropertyName = "Wochenstunden"
        Me.cWochenstunden.DefaultCellStyle.Format = "F2"
        Me.cWochenstunden.HeaderText = "Wochenstunden"
        Me.cWochenstunden.Name = "cWochenstunden"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Enabled = False
        Me.cmdOK.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.Location = New System.Drawing.Point(12, 284)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(120, 36)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "&Einfügen"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Image = My.Resources.ApoM_Icons.cancel
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(268, 284)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(120, 36)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Abbrechen"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmTurnusTemplate
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(400, 332)
        Me.Controls.Add(Me.lblMitarbeiter)
        Me.Controls.Add(Me.cbMitarbeiter)
        Me.Controls.Add(Me.dgTurnusse)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Dialog
        Me.Image = My.Resources.ApoM_Icons.edit_copy
        Me.Name = "frmTurnusTemplate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Turnus als Vorlage einfügen"
        CType(Me.dgTurnusse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblMitarbeiter As System.Windows.Forms.Label
    Friend WithEvents cbMitarbeiter As System.Windows.Forms.ComboBox
    Friend WithEvents dgTurnusse As System.Windows.Forms.DataGridView
    Friend WithEvents cBeginn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cRythmus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cWochenstunden As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
