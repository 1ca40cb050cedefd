<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEchtzeitTerminal
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tsZeitterminal = New System.Windows.Forms.ToolStrip()
        Me.tscmdCancel = New System.Windows.Forms.ToolStripButton()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.lblHeadertext = New System.Windows.Forms.Label()
        Me.lblHeaderColor = New System.Windows.Forms.Label()
        Me.lblHeaderHinweis = New System.Windows.Forms.Label()
        Me.tTime = New System.Windows.Forms.Timer(Me.components)
        Me.EchtzeitErfassung1 = New EchtzeitErfassung()
        Me.tsZeitterminal.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsZeitterminal
        '
        Me.tsZeitterminal.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsZeitterminal.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsZeitterminal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdCancel, Me.tslblUsername})
        Me.tsZeitterminal.Location = New System.Drawing.Point(0, 0)
        Me.tsZeitterminal.Name = "tsZeitterminal"
        Me.tsZeitterminal.Size = New System.Drawing.Size(374, 39)
        Me.tsZeitterminal.TabIndex = 74
        Me.tsZeitterminal.Text = "ToolStrip1"
        '
        'tscmdCancel
        '
        Me.tscmdCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdCancel.Image = My.Resources.ApoM_Icons.system_log_out
        Me.tscmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdCancel.Name = "tscmdCancel"
        Me.tscmdCancel.Size = New System.Drawing.Size(102, 36)
        Me.tscmdCancel.Text = "&Schließen"
        Me.tscmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(103, 36)
        Me.tslblUsername.Text = "Marty McFly"
        '
        'lblHeadertext
        '
        Me.lblHeadertext.AutoSize = True
        Me.lblHeadertext.Font = New System.Drawing.Font("Verdana", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeadertext.Location = New System.Drawing.Point(16, 48)
        Me.lblHeadertext.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeadertext.Name = "lblHeadertext"
        Me.lblHeadertext.Size = New System.Drawing.Size(192, 25)
        Me.lblHeadertext.TabIndex = 75
        Me.lblHeadertext.Text = "Ein- / Ausbuchen"
        '
        'lblHeaderColor
        '
        Me.lblHeaderColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeaderColor.BackColor = System.Drawing.Color.White
        Me.lblHeaderColor.Location = New System.Drawing.Point(0, 0)
        Me.lblHeaderColor.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderColor.Name = "lblHeaderColor"
        Me.lblHeaderColor.Size = New System.Drawing.Size(374, 137)
        Me.lblHeaderColor.TabIndex = 76
        '
        'lblHeaderHinweis
        '
        Me.lblHeaderHinweis.AutoSize = True
        Me.lblHeaderHinweis.Font = New System.Drawing.Font("Verdana", 10.0!)
        Me.lblHeaderHinweis.Location = New System.Drawing.Point(19, 89)
        Me.lblHeaderHinweis.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeaderHinweis.Name = "lblHeaderHinweis"
        Me.lblHeaderHinweis.Size = New System.Drawing.Size(241, 17)
        Me.lblHeaderHinweis.TabIndex = 77
        Me.lblHeaderHinweis.Text = "Turnustagesdetails - 21.10.2015"
        '
        'tTime
        '
        Me.tTime.Enabled = True
        Me.tTime.Interval = 1000
        '
        'EchtzeitErfassung1
        '
        Me.EchtzeitErfassung1._FirmaID = 0
        Me.EchtzeitErfassung1._UID = 0
        Me.EchtzeitErfassung1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EchtzeitErfassung1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EchtzeitErfassung1.Location = New System.Drawing.Point(0, 140)
        Me.EchtzeitErfassung1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.EchtzeitErfassung1.Name = "EchtzeitErfassung1"
        Me.EchtzeitErfassung1.Size = New System.Drawing.Size(374, 167)
        Me.EchtzeitErfassung1.TabIndex = 78
        '
        'frmEchtzeitTerminal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 307)
        Me.Controls.Add(Me.EchtzeitErfassung1)
        Me.Controls.Add(Me.lblHeaderHinweis)
        Me.Controls.Add(Me.tsZeitterminal)
        Me.Controls.Add(Me.lblHeadertext)
        Me.Controls.Add(Me.lblHeaderColor)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmEchtzeitTerminal"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zeitterminal"
        Me.tsZeitterminal.ResumeLayout(False)
        Me.tsZeitterminal.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsZeitterminal As ToolStrip
    Friend WithEvents tscmdCancel As ToolStripButton
    Friend WithEvents tslblUsername As ToolStripLabel
    Friend WithEvents lblHeadertext As Label
    Friend WithEvents lblHeaderColor As Label
    Friend WithEvents lblHeaderHinweis As Label
    Friend WithEvents tTime As Timer
    Friend WithEvents EchtzeitErfassung1 As EchtzeitErfassung
End Class
