<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm3InputBoxUserList
    Inherits Chronos.frm3InputBox

    'Form overrides dispose to clean up the component list.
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
        Me.lblGrund = New System.Windows.Forms.Label()
        Me.cbGrund = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.mUser = New Chronos.MemberListV2()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblGrund
        '
        Me.lblGrund.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblGrund.AutoSize = True
        Me.lblGrund.Location = New System.Drawing.Point(43, 6)
        Me.lblGrund.Name = "lblGrund"
        Me.lblGrund.Size = New System.Drawing.Size(132, 14)
        Me.lblGrund.TabIndex = 15
        Me.lblGrund.Text = "Abwesenheitskonto"
        '
        'cbGrund
        '
        Me.cbGrund.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.cbGrund.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrund.FormattingEnabled = True
        Me.cbGrund.Location = New System.Drawing.Point(181, 3)
        Me.cbGrund.Name = "cbGrund"
        Me.cbGrund.Size = New System.Drawing.Size(150, 22)
        Me.cbGrund.TabIndex = 9
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cbGrund)
        Me.Panel1.Controls.Add(Me.lblGrund)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 138)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(360, 55)
        Me.Panel1.TabIndex = 17
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.mUser, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 193)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(360, 253)
        Me.TableLayoutPanel3.TabIndex = 18
        '
        'mUser
        '
        Me.mUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.mUser.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.mUser.CSVUserIDs = ""
        Me.mUser.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mUser.Headertext = "Mitarbeiter"
        Me.mUser.Location = New System.Drawing.Point(30, 0)
        Me.mUser.Margin = New System.Windows.Forms.Padding(0)
        Me.mUser.Name = "mUser"
        Me.mUser.Size = New System.Drawing.Size(300, 253)
        Me.mUser.TabIndex = 0
        '
        'frm3InputBoxUserList
        '
        _Titel = "frm3InputBoxUserList"
        _Wert1 = New Date(2021, 6, 30, 17, 19, 16, 438)
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 499)
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.Controls.Add(Me.Panel1)
        Me.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.Name = "frm3InputBoxUserList"
        Me.Text = "frm3InputBoxUserList"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.TableLayoutPanel3, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblGrund As Label
    Friend WithEvents cbGrund As ComboBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
    Friend WithEvents mUser As MemberListV2
End Class
