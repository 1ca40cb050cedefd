<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMsgForm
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
        Me.components = New System.ComponentModel.Container()
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lblQuestion = New System.Windows.Forms.Label()
        Me.flpButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmd1 = New System.Windows.Forms.Button()
        Me.cmd2 = New System.Windows.Forms.Button()
        Me.cmd3 = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.ckErrDetails = New System.Windows.Forms.CheckBox()
        Me.rtxtStacktrace = New System.Windows.Forms.RichTextBox()
        Me.tmrTimeout = New System.Windows.Forms.Timer(Me.components)
        Me.flpButtons.SuspendLayout()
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
        'lblQuestion
        '
        Me.lblQuestion.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Bold)
        Me.lblQuestion.Location = New System.Drawing.Point(56, 40)
        Me.lblQuestion.Name = "lblQuestion"
        '
        'flpButtons: right to left, so cmd1 stands rightmost and hidden buttons take no room
        '
        Me.flpButtons.Controls.Add(Me.cmd1)
        Me.flpButtons.Controls.Add(Me.cmd2)
        Me.flpButtons.Controls.Add(Me.cmd3)
        Me.flpButtons.Controls.Add(Me.cmdPrint)
        Me.flpButtons.Controls.Add(Me.ckErrDetails)
        Me.flpButtons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.flpButtons.Name = "flpButtons"
        Me.flpButtons.WrapContents = False
        Me.flpButtons.Height = 32
        '
        'cmd1, cmd2, cmd3
        '
        Me.cmd1.Name = "cmd1"
        Me.cmd1.Size = New System.Drawing.Size(90, 26)
        Me.cmd2.Name = "cmd2"
        Me.cmd2.Size = New System.Drawing.Size(90, 26)
        Me.cmd3.Name = "cmd3"
        Me.cmd3.Size = New System.Drawing.Size(90, 26)
        '
        'cmdPrint
        '
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(90, 26)
        Me.cmdPrint.Text = "Drucken"
        '
        'ckErrDetails
        '
        Me.ckErrDetails.AutoSize = True
        Me.ckErrDetails.Margin = New System.Windows.Forms.Padding(3, 7, 12, 3)
        Me.ckErrDetails.Name = "ckErrDetails"
        Me.ckErrDetails.Text = "Details"
        Me.ckErrDetails.Visible = False
        '
        'rtxtStacktrace
        '
        Me.rtxtStacktrace.Name = "rtxtStacktrace"
        Me.rtxtStacktrace.ReadOnly = True
        Me.rtxtStacktrace.Height = 180
        Me.rtxtStacktrace.Visible = False
        Me.rtxtStacktrace.WordWrap = False
        '
        'frmMsgForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.picImage)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.lblQuestion)
        Me.Controls.Add(Me.flpButtons)
        Me.Controls.Add(Me.rtxtStacktrace)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMsgForm"
        Me.ShowInTaskbar = False
        Me.flpButtons.ResumeLayout(False)
        Me.flpButtons.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents picImage As System.Windows.Forms.PictureBox
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents lblQuestion As System.Windows.Forms.Label
    Friend WithEvents flpButtons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cmd1 As System.Windows.Forms.Button
    Friend WithEvents cmd2 As System.Windows.Forms.Button
    Friend WithEvents cmd3 As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents ckErrDetails As System.Windows.Forms.CheckBox
    Friend WithEvents rtxtStacktrace As System.Windows.Forms.RichTextBox
    Friend WithEvents tmrTimeout As System.Windows.Forms.Timer
End Class
