<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmInputForm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.lblText = New System.Windows.Forms.Label()
        Me.txtInput = New System.Windows.Forms.TextBox()
        Me.cmd1 = New System.Windows.Forms.Button()
        Me.cmd2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'picImage
        '
        Me.picImage.Location = New System.Drawing.Point(12, 12)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(32, 32)
        Me.picImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(56, 14)
        Me.lblText.Name = "lblText"
        '
        'txtInput
        '
        Me.txtInput.Name = "txtInput"
        Me.txtInput.TabIndex = 0
        '
        'cmd1 (right), cmd2 (left of it)
        '
        Me.cmd1.Name = "cmd1"
        Me.cmd1.Size = New System.Drawing.Size(90, 26)
        Me.cmd1.TabIndex = 2
        Me.cmd2.Name = "cmd2"
        Me.cmd2.Size = New System.Drawing.Size(90, 26)
        Me.cmd2.TabIndex = 1
        '
        'frmInputForm
        '
        Me.AcceptButton = Me.cmd2
        Me.CancelButton = Me.cmd1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.picImage)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.txtInput)
        Me.Controls.Add(Me.cmd2)
        Me.Controls.Add(Me.cmd1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInputForm"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents picImage As System.Windows.Forms.PictureBox
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents txtInput As System.Windows.Forms.TextBox
    Friend WithEvents cmd1 As System.Windows.Forms.Button
    Friend WithEvents cmd2 As System.Windows.Forms.Button
End Class
