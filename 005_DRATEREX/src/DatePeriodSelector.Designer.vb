<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatePeriodSelector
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
        Me.pic_arrow = New System.Windows.Forms.PictureBox()
        Me.clndr_start = New System.Windows.Forms.MonthCalendar()
        Me.clndr_end = New System.Windows.Forms.MonthCalendar()
        CType(Me.pic_arrow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pic_arrow
        '
        Me.pic_arrow.Location = New System.Drawing.Point(226, 15)
        Me.pic_arrow.Name = "pic_arrow"
        Me.pic_arrow.Size = New System.Drawing.Size(57, 162)
        Me.pic_arrow.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pic_arrow.TabIndex = 7
        Me.pic_arrow.TabStop = False
        '
        'clndr_start
        '
        Me.clndr_start.Location = New System.Drawing.Point(20, 15)
        Me.clndr_start.Margin = New System.Windows.Forms.Padding(15)
        Me.clndr_start.MaxSelectionCount = 1
        Me.clndr_start.Name = "clndr_start"
        Me.clndr_start.ShowTodayCircle = False
        Me.clndr_start.TabIndex = 6
        '
        'clndr_end
        '
        Me.clndr_end.Location = New System.Drawing.Point(289, 15)
        Me.clndr_end.Margin = New System.Windows.Forms.Padding(15)
        Me.clndr_end.MaxSelectionCount = 1
        Me.clndr_end.Name = "clndr_end"
        Me.clndr_end.ShowTodayCircle = False
        Me.clndr_end.TabIndex = 5
        '
        'DatePeriodSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.pic_arrow)
        Me.Controls.Add(Me.clndr_start)
        Me.Controls.Add(Me.clndr_end)
        Me.Name = "DatePeriodSelector"
        Me.Padding = New System.Windows.Forms.Padding(7)
        Me.Size = New System.Drawing.Size(489, 181)
        CType(Me.pic_arrow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pic_arrow As System.Windows.Forms.PictureBox
    Friend WithEvents clndr_start As System.Windows.Forms.MonthCalendar
    Friend WithEvents clndr_end As System.Windows.Forms.MonthCalendar

End Class
