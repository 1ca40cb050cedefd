<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MemberListDialogV3
    Inherits ATFormEx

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
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdCancel = New System.Windows.Forms.ToolStripButton()
        Me.tscmdOK = New System.Windows.Forms.ToolStripButton()
        Me.tslblSearch = New System.Windows.Forms.ToolStripLabel()
        Me.tstxtSearch = New System.Windows.Forms.ToolStripTextBox()
        Me.ssFooter = New System.Windows.Forms.StatusStrip()
        Me.tslblCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgMitarbeiter = New System.Windows.Forms.DataGridView()
        Me.cChecked = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cNachname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVorname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cFunktion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBetrieb = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsHeader.SuspendLayout()
        Me.ssFooter.SuspendLayout()
        CType(Me.dgMitarbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHeader
        '
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdCancel, Me.tscmdOK, Me.tslblSearch, Me.tstxtSearch})
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.TabIndex = 1
        '
        'tscmdCancel
        '
        Me.tscmdCancel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdCancel.Image = My.Resources.ApoM_Icons.process_stop
        Me.tscmdCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdCancel.Name = "tscmdCancel"
        Me.tscmdCancel.Text = "&Abbrechen"
        '
        'tscmdOK
        '
        Me.tscmdOK.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdOK.Image = My.Resources.ApoM_Icons.dialog_apply
        Me.tscmdOK.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdOK.Name = "tscmdOK"
        Me.tscmdOK.Text = "&Übernehmen"
        '
        'tslblSearch
        '
        Me.tslblSearch.Image = My.Resources.ApoM_Icons.system_users
        Me.tslblSearch.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tslblSearch.Name = "tslblSearch"
        Me.tslblSearch.Text = "Suche:"
        '
        'tstxtSearch
        '
        Me.tstxtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tstxtSearch.Name = "tstxtSearch"
        Me.tstxtSearch.Size = New System.Drawing.Size(150, 39)
        '
        'ssFooter
        '
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblCount})
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.TabIndex = 2
        '
        'tslblCount
        '
        Me.tslblCount.Name = "tslblCount"
        Me.tslblCount.Text = "0 von 0 ausgewählt."
        '
        'dgMitarbeiter
        '
        Me.dgMitarbeiter.AllowUserToAddRows = False
        Me.dgMitarbeiter.AllowUserToDeleteRows = False
        Me.dgMitarbeiter.AllowUserToResizeRows = False
        Me.dgMitarbeiter.BackgroundColor = System.Drawing.Color.White
        Me.dgMitarbeiter.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SunkenHorizontal
        Me.dgMitarbeiter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMitarbeiter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cChecked, Me.cNachname, Me.cVorname, Me.cFunktion, Me.cBetrieb})
        Me.dgMitarbeiter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMitarbeiter.MultiSelect = False
        Me.dgMitarbeiter.Name = "dgMitarbeiter"
        Me.dgMitarbeiter.RowHeadersVisible = False
        Me.dgMitarbeiter.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMitarbeiter.TabIndex = 0
        '
        'cChecked
        '
        Me.cChecked.DataPropertyName = "Checked"
        Me.cChecked.HeaderText = ""
        Me.cChecked.Name = "cChecked"
        Me.cChecked.Width = 30
        '
        'cNachname
        '
        Me.cNachname.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cNachname.DataPropertyName = "Nachname"
        Me.cNachname.HeaderText = "Nachname"
        Me.cNachname.Name = "cNachname"
        Me.cNachname.ReadOnly = True
        '
        'cVorname
        '
        Me.cVorname.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cVorname.DataPropertyName = "Vorname"
        Me.cVorname.HeaderText = "Vorname"
        Me.cVorname.Name = "cVorname"
        Me.cVorname.ReadOnly = True
        '
        'cFunktion
        '
        Me.cFunktion.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.cFunktion.DataPropertyName = "Funktion"
        Me.cFunktion.HeaderText = "Funktion"
        Me.cFunktion.Name = "cFunktion"
        Me.cFunktion.ReadOnly = True
        '
        'cBetrieb
        '
        Me.cBetrieb.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cBetrieb.DataPropertyName = "f_Name"
        Me.cBetrieb.HeaderText = "Betrieb"
        Me.cBetrieb.Name = "cBetrieb"
        Me.cBetrieb.ReadOnly = True
        '
        'MemberListDialogV3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 460)
        Me.Controls.Add(Me.dgMitarbeiter)
        Me.Controls.Add(Me.ssFooter)
        Me.Controls.Add(Me.tsHeader)
        Me.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Dialog
        Me.Image = My.Resources.ApoM_Icons.system_users
        Me.MinimizeBox = False
        Me.Name = "MemberListDialogV3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mitarbeiter der Firmengruppe auswählen"
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.ssFooter, 0)
        Me.Controls.SetChildIndex(Me.dgMitarbeiter, 0)
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        CType(Me.dgMitarbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tscmdCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscmdOK As System.Windows.Forms.ToolStripButton
    Friend WithEvents tslblSearch As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tstxtSearch As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ssFooter As System.Windows.Forms.StatusStrip
    Friend WithEvents tslblCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgMitarbeiter As System.Windows.Forms.DataGridView
    Friend WithEvents cChecked As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents cNachname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cVorname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cFunktion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cBetrieb As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
