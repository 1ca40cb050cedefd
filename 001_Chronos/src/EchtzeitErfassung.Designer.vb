<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EchtzeitErfassung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EchtzeitErfassung))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdLogIn = New System.Windows.Forms.Button()
        Me.cmdLogOff = New System.Windows.Forms.Button()
        Me.lblStatus = New Chronos.RoundedLabel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdLogIn, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdLogOff, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStatus, 1, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 11.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(379, 169)
        Me.TableLayoutPanel1.TabIndex = 79
        '
        'cmdLogIn
        '
        Me.cmdLogIn.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLogIn.Image = CType(resources.GetObject("cmdLogIn.Image"), System.Drawing.Image)
        Me.cmdLogIn.Location = New System.Drawing.Point(34, 25)
        Me.cmdLogIn.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.cmdLogIn.Name = "cmdLogIn"
        Me.cmdLogIn.Size = New System.Drawing.Size(150, 80)
        Me.cmdLogIn.TabIndex = 0
        Me.cmdLogIn.Text = "&Kommen"
        Me.cmdLogIn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdLogIn.UseVisualStyleBackColor = True
        '
        'cmdLogOff
        '
        Me.cmdLogOff.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLogOff.Image = CType(resources.GetObject("cmdLogOff.Image"), System.Drawing.Image)
        Me.cmdLogOff.Location = New System.Drawing.Point(194, 25)
        Me.cmdLogOff.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.cmdLogOff.Name = "cmdLogOff"
        Me.cmdLogOff.Size = New System.Drawing.Size(150, 80)
        Me.cmdLogOff.TabIndex = 1
        Me.cmdLogOff.Text = "&Gehen"
        Me.cmdLogOff.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdLogOff.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.BackgroundColor = System.Drawing.Color.DarkGray
        Me.lblStatus.BackgroundStyle = Chronos.RoundedLabel.BackgroundType.Concav
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblStatus, 2)
        Me.lblStatus.Location = New System.Drawing.Point(33, 119)
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(312, 29)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'EchtzeitErfassung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "EchtzeitErfassung"
        Me.Size = New System.Drawing.Size(379, 169)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdLogIn As System.Windows.Forms.Button
    Friend WithEvents cmdLogOff As System.Windows.Forms.Button
    Friend WithEvents lblStatus As Chronos.RoundedLabel
End Class
