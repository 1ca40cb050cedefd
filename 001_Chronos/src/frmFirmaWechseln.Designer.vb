<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmFirmaWechseln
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
        Me.dgFirmen = New System.Windows.Forms.DataGridView()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cNameIntern = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdWechseln = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        CType(Me.dgFirmen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgFirmen
        '
        Me.dgFirmen.AllowUserToAddRows = False
        Me.dgFirmen.AllowUserToDeleteRows = False
        Me.dgFirmen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgFirmen.BackgroundColor = System.Drawing.Color.White
        Me.dgFirmen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cNameIntern, Me.cName})
        Me.dgFirmen.Location = New System.Drawing.Point(12, 40)
        Me.dgFirmen.MultiSelect = False
        Me.dgFirmen.Name = "dgFirmen"
        Me.dgFirmen.ReadOnly = True
        Me.dgFirmen.RowHeadersVisible = False
        Me.dgFirmen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgFirmen.Size = New System.Drawing.Size(460, 250)
        Me.dgFirmen.TabIndex = 0
        '
        'cID
        '
        Me.cID.DataPropertyName = "ID"
        Me.cID.HeaderText = "Betriebs-Nr"
        Me.cID.Name = "cID"
        Me.cID.Width = 90
        '
        'cNameIntern
        '
        Me.cNameIntern.DataPropertyName = "NameIntern"
        Me.cNameIntern.HeaderText = "Kurzname"
        Me.cNameIntern.Name = "cNameIntern"
        Me.cNameIntern.Width = 130
        '
        'cName
        '
        Me.cName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cName.DataPropertyName = "Name"
        Me.cName.HeaderText = "Betrieb"
        Me.cName.Name = "cName"
        '
        'cmdWechseln
        '
        Me.cmdWechseln.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdWechseln.Image = My.Resources.ApoM_Icons.go_jump
        Me.cmdWechseln.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdWechseln.Location = New System.Drawing.Point(234, 298)
        Me.cmdWechseln.Name = "cmdWechseln"
        Me.cmdWechseln.Size = New System.Drawing.Size(114, 36)
        Me.cmdWechseln.TabIndex = 1
        Me.cmdWechseln.Text = "&Wechseln"
        Me.cmdWechseln.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdWechseln.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Image = My.Resources.ApoM_Icons.cancel
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.Location = New System.Drawing.Point(358, 298)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(114, 36)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "&Abbrechen"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmFirmaWechseln
        '
        Me.AcceptButton = Me.cmdWechseln
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(484, 346)
        Me.Controls.Add(Me.dgFirmen)
        Me.Controls.Add(Me.cmdWechseln)
        Me.Controls.Add(Me.cmdCancel)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Dialog
        Me.Image = My.Resources.ApoM_Icons.go_home
        Me.Name = "frmFirmaWechseln"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Betrieb wechseln"
        CType(Me.dgFirmen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgFirmen As System.Windows.Forms.DataGridView
    Friend WithEvents cID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cNameIntern As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdWechseln As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
