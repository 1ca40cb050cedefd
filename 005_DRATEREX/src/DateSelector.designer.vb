<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DateSelector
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
        Me.clndr_start = New System.Windows.Forms.MonthCalendar()
        Me.SuspendLayout()
        '
        'clndr_start
        '
        Me.clndr_start.BackColor = System.Drawing.Color.White
        Me.clndr_start.Location = New System.Drawing.Point(22, 22)
        Me.clndr_start.Margin = New System.Windows.Forms.Padding(15)
        Me.clndr_start.MaxSelectionCount = 1
        Me.clndr_start.Name = "clndr_start"
        Me.clndr_start.ShowTodayCircle = False
        Me.clndr_start.TabIndex = 6
        '
        'DateSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.clndr_start)
        Me.Name = "DateSelector"
        Me.Padding = New System.Windows.Forms.Padding(7)
        Me.Size = New System.Drawing.Size(223, 206)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents clndr_start As System.Windows.Forms.MonthCalendar

End Class
