<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmWeeklyhourOverview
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWeeklyhourOverview))
        Me.tsHead = New System.Windows.Forms.ToolStrip()
        Me.tslblFirmaID = New System.Windows.Forms.ToolStripLabel()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdKWBack = New System.Windows.Forms.ToolStripButton()
        Me.tsdpMonth = New DRATEREX.DateSelectorItem()
        Me.cmdKWForward = New System.Windows.Forms.ToolStripButton()
        Me.tsckShowArchive = New System.Windows.Forms.ToolStripButton()
        Me.dgDaten = New System.Windows.Forms.DataGridView()
        Me.cMAID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cNachname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVorname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEintritt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cAustritt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBeginn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cEnde = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cWS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTage = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cWSAvg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.tsHead.SuspendLayout()
        CType(Me.dgDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsHead
        '
        Me.tsHead.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHead.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHead.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblFirmaID, Me.tscmdRefresh, Me.tscmdPrint, Me.ToolStripSeparator1, Me.cmdKWBack, Me.tsdpMonth, Me.cmdKWForward, Me.tsckShowArchive})
        Me.tsHead.Location = New System.Drawing.Point(3, 30)
        Me.tsHead.Name = "tsHead"
        Me.tsHead.Size = New System.Drawing.Size(958, 39)
        Me.tsHead.TabIndex = 86
        Me.tsHead.Text = "ToolStrip1"
        '
        'tslblFirmaID
        '
        Me.tslblFirmaID.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblFirmaID.Image = My.Resources.ApoM_Icons.go_home
        Me.tslblFirmaID.Name = "tslblFirmaID"
        Me.tslblFirmaID.Size = New System.Drawing.Size(65, 36)
        Me.tslblFirmaID.Text = "GA AG"
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Size = New System.Drawing.Size(124, 36)
        Me.tscmdRefresh.Text = "&Aktualisieren"
        Me.tscmdRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tscmdPrint
        '
        Me.tscmdPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrint.Enabled = False
        Me.tscmdPrint.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Size = New System.Drawing.Size(94, 36)
        Me.tscmdPrint.Text = "&Drucken"
        Me.tscmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'cmdKWBack
        '
        Me.cmdKWBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdKWBack.Image = My.Resources.ApoM_Icons.go_previous
        Me.cmdKWBack.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdKWBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdKWBack.Name = "cmdKWBack"
        Me.cmdKWBack.Size = New System.Drawing.Size(36, 36)
        Me.cmdKWBack.Text = "Zurückblättern"
        '
        'tsdpMonth
        '
        Me.tsdpMonth.DateFormat = "yyyy"
        Me.tsdpMonth.Image = My.Resources.ApoM_Icons.office_calendar
        Me.tsdpMonth.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsdpMonth.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdpMonth.Name = "tsdpMonth"
        Me.tsdpMonth.Size = New System.Drawing.Size(84, 36)
        Me.tsdpMonth.Text = "2015"
        '
        'cmdKWForward
        '
        Me.cmdKWForward.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdKWForward.Image = My.Resources.ApoM_Icons.go_next
        Me.cmdKWForward.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdKWForward.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdKWForward.Name = "cmdKWForward"
        Me.cmdKWForward.Size = New System.Drawing.Size(36, 36)
        Me.cmdKWForward.Text = "Vorblättern"
        '
        'tsckShowArchive
        '
        Me.tsckShowArchive.Checked = True
        Me.tsckShowArchive.CheckOnClick = True
        Me.tsckShowArchive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsckShowArchive.Image = My.Resources.Resources.CheckedTrue
        Me.tsckShowArchive.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsckShowArchive.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsckShowArchive.Name = "tsckShowArchive"
        Me.tsckShowArchive.Size = New System.Drawing.Size(134, 36)
        Me.tsckShowArchive.Text = "Archiv inkludieren"
        '
        'dgDaten
        '
        Me.dgDaten.AllowUserToAddRows = False
        Me.dgDaten.AllowUserToDeleteRows = False
        Me.dgDaten.AllowUserToResizeRows = False
        Me.dgDaten.BackgroundColor = System.Drawing.Color.White
        Me.dgDaten.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cMAID, Me.cNachname, Me.cVorname, Me.cEintritt, Me.cAustritt, Me.cBeginn, Me.cEnde, Me.cWS, Me.cTage, Me.cWSAvg})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgDaten.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgDaten.Location = New System.Drawing.Point(3, 93)
        Me.dgDaten.Name = "dgDaten"
        Me.dgDaten.ReadOnly = True
        Me.dgDaten.RowHeadersVisible = False
        Me.dgDaten.Size = New System.Drawing.Size(958, 469)
        Me.dgDaten.TabIndex = 88
        '
        'cMAID
        '
        Me.cMAID.DataPropertyName = "ID"
        Me.cMAID.HeaderText = "MAID"
        Me.cMAID.Name = "cMAID"
        Me.cMAID.ReadOnly = True
        Me.cMAID.Visible = False
        '
        'cNachname
        '
        Me.cNachname.DataPropertyName = "Nachname"
        Me.cNachname.HeaderText = "Nachname"
        Me.cNachname.Name = "cNachname"
        Me.cNachname.ReadOnly = True
        '
        'cVorname
        '
        Me.cVorname.DataPropertyName = "Vorname"
        Me.cVorname.HeaderText = "Vorname"
        Me.cVorname.Name = "cVorname"
        Me.cVorname.ReadOnly = True
        '
        'cEintritt
        '
        Me.cEintritt.DataPropertyName = "Eintritt"
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.cEintritt.DefaultCellStyle = DataGridViewCellStyle2
        Me.cEintritt.HeaderText = "Eintritt"
        Me.cEintritt.Name = "cEintritt"
        Me.cEintritt.ReadOnly = True
        Me.cEintritt.Visible = False
        '
        'cAustritt
        '
        Me.cAustritt.DataPropertyName = "Austritt"
        DataGridViewCellStyle3.Format = "d"
        Me.cAustritt.DefaultCellStyle = DataGridViewCellStyle3
        Me.cAustritt.HeaderText = "Austritt"
        Me.cAustritt.Name = "cAustritt"
        Me.cAustritt.ReadOnly = True
        Me.cAustritt.Visible = False
        '
        'cBeginn
        '
        Me.cBeginn.DataPropertyName = "Beginn"
        Me.cBeginn.HeaderText = "Beginn"
        Me.cBeginn.Name = "cBeginn"
        Me.cBeginn.ReadOnly = True
        '
        'cEnde
        '
        Me.cEnde.DataPropertyName = "Ende"
        Me.cEnde.HeaderText = "Ende"
        Me.cEnde.Name = "cEnde"
        Me.cEnde.ReadOnly = True
        '
        'cWS
        '
        Me.cWS.DataPropertyName = "WS"
        Me.cWS.HeaderText = "WS"
        Me.cWS.Name = "cWS"
        Me.cWS.ReadOnly = True
        '
        'cTage
        '
        Me.cTage.DataPropertyName = "Tage"
        Me.cTage.HeaderText = "Tage"
        Me.cTage.Name = "cTage"
        Me.cTage.ReadOnly = True
        '
        'cWSAvg
        '
        Me.cWSAvg.DataPropertyName = "WSAvg"
        Me.cWSAvg.HeaderText = "WS/Jahr"
        Me.cWSAvg.Name = "cWSAvg"
        Me.cWSAvg.ReadOnly = True
        Me.cWSAvg.Visible = False
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.lblDesc.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDesc.Location = New System.Drawing.Point(3, 69)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Padding = New System.Windows.Forms.Padding(5)
        Me.lblDesc.Size = New System.Drawing.Size(309, 24)
        Me.lblDesc.TabIndex = 89
        Me.lblDesc.Text = "Übersicht aller im Zeitraum aktiven Mitarbeiter."
        '
        'frmWeeklyhourOverview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 565)
        Me.Controls.Add(Me.dgDaten)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.tsHead)
        Me.FormStyle = Base.ATForm.ATFormBorderStyle.Fixed
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.text_x_generic
        Me.MaximizeBox = True
        Me.Name = "frmWeeklyhourOverview"
        Me.Text = "Dienstausmaß Übersicht"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.tsHead, 0)
        Me.Controls.SetChildIndex(Me.lblDesc, 0)
        Me.Controls.SetChildIndex(Me.dgDaten, 0)
        Me.tsHead.ResumeLayout(False)
        Me.tsHead.PerformLayout()
        CType(Me.dgDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tsHead As ToolStrip
    Friend WithEvents tslblFirmaID As ToolStripLabel
    Friend WithEvents tscmdPrint As ToolStripButton
    Friend WithEvents dgDaten As DataGridView
    Friend WithEvents tscmdRefresh As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents cmdKWBack As ToolStripButton
    Friend WithEvents tsdpMonth As DRATEREX.DateSelectorItem
    Friend WithEvents cmdKWForward As ToolStripButton
    Friend WithEvents lblDesc As Label
    Friend WithEvents cMAID As DataGridViewTextBoxColumn
    Friend WithEvents cNachname As DataGridViewTextBoxColumn
    Friend WithEvents cVorname As DataGridViewTextBoxColumn
    Friend WithEvents cEintritt As DataGridViewTextBoxColumn
    Friend WithEvents cAustritt As DataGridViewTextBoxColumn
    Friend WithEvents cBeginn As DataGridViewTextBoxColumn
    Friend WithEvents cEnde As DataGridViewTextBoxColumn
    Friend WithEvents cWS As DataGridViewTextBoxColumn
    Friend WithEvents cTage As DataGridViewTextBoxColumn
    Friend WithEvents cWSAvg As DataGridViewTextBoxColumn
    Friend WithEvents tsckShowArchive As ToolStripButton
End Class
