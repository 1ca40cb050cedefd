<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DateWalker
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
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdGojumpPrevious = New System.Windows.Forms.Button()
        Me.cmdGoLast = New System.Windows.Forms.Button()
        Me.cmdGoJumpNext = New System.Windows.Forms.Button()
        Me.cmdGoPrevious = New System.Windows.Forms.Button()
        Me.cmdGoFirst = New System.Windows.Forms.Button()
        Me.cmdGoNext = New System.Windows.Forms.Button()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.tlpMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 9
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMain.Controls.Add(Me.cmdGojumpPrevious, 2, 0)
        Me.tlpMain.Controls.Add(Me.cmdGoLast, 7, 0)
        Me.tlpMain.Controls.Add(Me.cmdGoJumpNext, 6, 0)
        Me.tlpMain.Controls.Add(Me.cmdGoPrevious, 3, 0)
        Me.tlpMain.Controls.Add(Me.cmdGoFirst, 1, 0)
        Me.tlpMain.Controls.Add(Me.cmdGoNext, 5, 0)
        Me.tlpMain.Controls.Add(Me.lblDate, 4, 0)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Margin = New System.Windows.Forms.Padding(1)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 1
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Size = New System.Drawing.Size(402, 35)
        Me.tlpMain.TabIndex = 0
        '
        'cmdGojumpPrevious
        '
        Me.cmdGojumpPrevious.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdGojumpPrevious.BackgroundImage = My.Resources.ApoM_Icons.go_jumpprevious
        Me.cmdGojumpPrevious.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdGojumpPrevious.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGojumpPrevious.Location = New System.Drawing.Point(58, 0)
        Me.cmdGojumpPrevious.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdGojumpPrevious.Name = "cmdGojumpPrevious"
        Me.cmdGojumpPrevious.Size = New System.Drawing.Size(50, 35)
        Me.cmdGojumpPrevious.TabIndex = 5
        Me.cmdGojumpPrevious.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdGojumpPrevious.UseVisualStyleBackColor = True
        '
        'cmdGoLast
        '
        Me.cmdGoLast.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdGoLast.BackgroundImage = My.Resources.ApoM_Icons.go_last
        Me.cmdGoLast.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdGoLast.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGoLast.Location = New System.Drawing.Point(343, 0)
        Me.cmdGoLast.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdGoLast.Name = "cmdGoLast"
        Me.cmdGoLast.Size = New System.Drawing.Size(50, 35)
        Me.cmdGoLast.TabIndex = 4
        Me.cmdGoLast.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.cmdGoLast.UseVisualStyleBackColor = True
        '
        'cmdGoJumpNext
        '
        Me.cmdGoJumpNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdGoJumpNext.BackgroundImage = My.Resources.ApoM_Icons.go_jumpnext
        Me.cmdGoJumpNext.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdGoJumpNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGoJumpNext.Location = New System.Drawing.Point(293, 0)
        Me.cmdGoJumpNext.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdGoJumpNext.Name = "cmdGoJumpNext"
        Me.cmdGoJumpNext.Size = New System.Drawing.Size(50, 35)
        Me.cmdGoJumpNext.TabIndex = 3
        Me.cmdGoJumpNext.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.cmdGoJumpNext.UseVisualStyleBackColor = True
        '
        'cmdGoPrevious
        '
        Me.cmdGoPrevious.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdGoPrevious.BackgroundImage = My.Resources.ApoM_Icons.go_previous
        Me.cmdGoPrevious.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdGoPrevious.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGoPrevious.Location = New System.Drawing.Point(108, 0)
        Me.cmdGoPrevious.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdGoPrevious.Name = "cmdGoPrevious"
        Me.cmdGoPrevious.Size = New System.Drawing.Size(50, 35)
        Me.cmdGoPrevious.TabIndex = 2
        Me.cmdGoPrevious.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdGoPrevious.UseVisualStyleBackColor = True
        '
        'cmdGoFirst
        '
        Me.cmdGoFirst.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdGoFirst.BackgroundImage = My.Resources.ApoM_Icons.go_first
        Me.cmdGoFirst.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdGoFirst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGoFirst.Location = New System.Drawing.Point(8, 0)
        Me.cmdGoFirst.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdGoFirst.Name = "cmdGoFirst"
        Me.cmdGoFirst.Size = New System.Drawing.Size(50, 35)
        Me.cmdGoFirst.TabIndex = 1
        Me.cmdGoFirst.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdGoFirst.UseVisualStyleBackColor = True
        '
        'cmdGoNext
        '
        Me.cmdGoNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.cmdGoNext.BackgroundImage = My.Resources.ApoM_Icons.go_next
        Me.cmdGoNext.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.cmdGoNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGoNext.Location = New System.Drawing.Point(243, 0)
        Me.cmdGoNext.Margin = New System.Windows.Forms.Padding(0)
        Me.cmdGoNext.Name = "cmdGoNext"
        Me.cmdGoNext.Size = New System.Drawing.Size(50, 35)
        Me.cmdGoNext.TabIndex = 0
        Me.cmdGoNext.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.cmdGoNext.UseVisualStyleBackColor = True
        '
        'lblDate
        '
        Me.lblDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(161, 0)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(79, 35)
        Me.lblDate.TabIndex = 6
        Me.lblDate.Text = "28.08.2017"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DateWalker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tlpMain)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "DateWalker"
        Me.Size = New System.Drawing.Size(402, 35)
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMain As TableLayoutPanel
    Friend WithEvents cmdGojumpPrevious As Button
    Friend WithEvents cmdGoJumpNext As Button
    Friend WithEvents cmdGoPrevious As Button
    Friend WithEvents cmdGoFirst As Button
    Friend WithEvents cmdGoNext As Button
    Friend WithEvents cmdGoLast As Button
    Friend WithEvents lblDate As Label
End Class
