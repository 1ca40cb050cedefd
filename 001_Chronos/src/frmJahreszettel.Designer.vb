<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJahreszettel
    Inherits ATFormEx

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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJahreszettel))
        Me.dgAbwKonten = New System.Windows.Forms.DataGridView()
        Me.cKonto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cUebertrag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cIst = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSaldo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cBuchungen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsHeader = New System.Windows.Forms.ToolStrip()
        Me.tscmdRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tslblUsername = New System.Windows.Forms.ToolStripLabel()
        Me.tsmiOptionen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mickDiffNegPos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickState = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mickRealMinutes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickKorrVisible = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickKW = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickND = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickSollzeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickVacPerDay = New System.Windows.Forms.ToolStripMenuItem()
        Me.mickComment = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdKWBack = New System.Windows.Forms.ToolStripButton()
        Me.dsYear = New DRATEREX.DateSelectorItem()
        Me.cmdKWForward = New System.Windows.Forms.ToolStripButton()
        Me.tscmdPrint = New System.Windows.Forms.ToolStripSplitButton()
        Me.miBuchungslistendruck = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNewPageAfterSignature = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgZeittafel = New System.Windows.Forms.DataGridView()
        Me.cKW = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cTagesdatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDayFull = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSollZeiten = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cSollZeit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cISTZeiten = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cISTZeit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDiff = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDiff2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDiffNeg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cDiffPos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cVacPerDay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cND = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cKorrWarn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cComment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bwKontoBlock = New System.ComponentModel.BackgroundWorker()
        Me.tDelayKontoblock = New System.Windows.Forms.Timer(Me.components)
        Me.ssFooter = New System.Windows.Forms.StatusStrip()
        Me.tslblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblInfoLeft = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tslblInfoRight = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgBuchungen = New System.Windows.Forms.DataGridView()
        Me.dgData = New System.Windows.Forms.DataGridView()
        Me.cID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cMinAnz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblND = New System.Windows.Forms.Label()
        Me.lblNDValueDesc = New System.Windows.Forms.Label()
        Me.lblBDValueDesc = New System.Windows.Forms.Label()
        Me.lblNDValue = New System.Windows.Forms.Label()
        Me.lblBDValue = New System.Windows.Forms.Label()
        Me.lblNDValueDesc2 = New System.Windows.Forms.Label()
        Me.lblBDValueDesc2 = New System.Windows.Forms.Label()
        CType(Me.dgAbwKonten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsHeader.SuspendLayout()
        CType(Me.dgZeittafel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssFooter.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgBuchungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgAbwKonten
        '
        Me.dgAbwKonten.AllowUserToAddRows = False
        Me.dgAbwKonten.AllowUserToDeleteRows = False
        Me.dgAbwKonten.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightCyan
        Me.dgAbwKonten.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgAbwKonten.BackgroundColor = System.Drawing.Color.White
        Me.dgAbwKonten.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgAbwKonten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgAbwKonten.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cKonto, Me.cUebertrag, Me.cIst, Me.cSaldo, Me.cBuchungen})
        Me.dgAbwKonten.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgAbwKonten.Location = New System.Drawing.Point(0, 0)
        Me.dgAbwKonten.Margin = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.dgAbwKonten.Name = "dgAbwKonten"
        Me.dgAbwKonten.ReadOnly = True
        Me.dgAbwKonten.RowHeadersVisible = False
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.Black
        Me.dgAbwKonten.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgAbwKonten.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgAbwKonten.Size = New System.Drawing.Size(724, 117)
        Me.dgAbwKonten.TabIndex = 22
        '
        'cKonto
        '
        Me.cKonto.DataPropertyName = "Konto"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cKonto.DefaultCellStyle = DataGridViewCellStyle11
        Me.cKonto.HeaderText = "Jahreswerte"
        Me.cKonto.MinimumWidth = 20
        Me.cKonto.Name = "cKonto"
        Me.cKonto.ReadOnly = True
        Me.cKonto.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cUebertrag
        '
        Me.cUebertrag.DataPropertyName = "Uebertrag"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cUebertrag.DefaultCellStyle = DataGridViewCellStyle10
        Me.cUebertrag.HeaderText = "Vorjahr"
        Me.cUebertrag.MinimumWidth = 20
        Me.cUebertrag.Name = "cUebertrag"
        Me.cUebertrag.ReadOnly = True
        Me.cUebertrag.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cUebertrag.Width = 88
        '
        'cIst
        '
        Me.cIst.DataPropertyName = "IST"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cIst.DefaultCellStyle = DataGridViewCellStyle3
        Me.cIst.HeaderText = "Ist"
        Me.cIst.MinimumWidth = 20
        Me.cIst.Name = "cIst"
        Me.cIst.ReadOnly = True
        Me.cIst.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cIst.Visible = False
        Me.cIst.Width = 49
        '
        'cSaldo
        '
        Me.cSaldo.DataPropertyName = "Saldo"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cSaldo.DefaultCellStyle = DataGridViewCellStyle4
        Me.cSaldo.HeaderText = "Heuer"
        Me.cSaldo.MinimumWidth = 20
        Me.cSaldo.Name = "cSaldo"
        Me.cSaldo.ReadOnly = True
        Me.cSaldo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cSaldo.Width = 67
        '
        'cBuchungen
        '
        Me.cBuchungen.DataPropertyName = "Buchungen"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cBuchungen.DefaultCellStyle = DataGridViewCellStyle5
        Me.cBuchungen.HeaderText = "Buchungen"
        Me.cBuchungen.Name = "cBuchungen"
        Me.cBuchungen.ReadOnly = True
        Me.cBuchungen.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cBuchungen.Visible = False
        '
        'tsHeader
        '
        Me.tsHeader.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsHeader.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tscmdRefresh, Me.tslblUsername, Me.tsmiOptionen, Me.ToolStripSeparator1, Me.cmdKWBack, Me.dsYear, Me.cmdKWForward, Me.tscmdPrint})
        Me.tsHeader.Location = New System.Drawing.Point(3, 30)
        Me.tsHeader.Name = "tsHeader"
        Me.tsHeader.Size = New System.Drawing.Size(724, 39)
        Me.tsHeader.TabIndex = 74
        Me.tsHeader.Text = "ToolStrip1"
        '
        'tscmdRefresh
        '
        Me.tscmdRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tscmdRefresh.Image = My.Resources.ApoM_Icons.view_refresh
        Me.tscmdRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tscmdRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdRefresh.Name = "tscmdRefresh"
        Me.tscmdRefresh.Size = New System.Drawing.Size(36, 36)
        Me.tscmdRefresh.Text = "&Aktualisieren"
        Me.tscmdRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tslblUsername
        '
        Me.tslblUsername.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tslblUsername.Image = My.Resources.ApoM_Icons.system_user
        Me.tslblUsername.Name = "tslblUsername"
        Me.tslblUsername.Size = New System.Drawing.Size(130, 36)
        Me.tslblUsername.Text = "Michael Jackson"
        '
        'tsmiOptionen
        '
        Me.tsmiOptionen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsmiOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mickDiffNegPos, Me.mickState, Me.ToolStripMenuItem1, Me.mickRealMinutes, Me.mickKorrVisible, Me.mickKW, Me.mickND, Me.mickSollzeiten, Me.mickVacPerDay, Me.mickComment})
        Me.tsmiOptionen.Image = My.Resources.ApoM_Icons.emblem_system
        Me.tsmiOptionen.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tsmiOptionen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsmiOptionen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiOptionen.Name = "tsmiOptionen"
        Me.tsmiOptionen.Size = New System.Drawing.Size(45, 36)
        Me.tsmiOptionen.Text = "&Optionen"
        Me.tsmiOptionen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tsmiOptionen.Visible = False
        '
        'mickDiffNegPos
        '
        Me.mickDiffNegPos.CheckOnClick = True
        Me.mickDiffNegPos.Name = "mickDiffNegPos"
        Me.mickDiffNegPos.Size = New System.Drawing.Size(422, 22)
        Me.mickDiffNegPos.Text = "Positive und negative Differenzen in seperaten Spalten"
        '
        'mickState
        '
        Me.mickState.CheckOnClick = True
        Me.mickState.Name = "mickState"
        Me.mickState.Size = New System.Drawing.Size(422, 22)
        Me.mickState.Text = "Zeilenstatus anzeigen"
        Me.mickState.ToolTipText = "Bearbeitet=Grün, Importiert=Gelb"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(419, 6)
        '
        'mickRealMinutes
        '
        Me.mickRealMinutes.CheckOnClick = True
        Me.mickRealMinutes.Name = "mickRealMinutes"
        Me.mickRealMinutes.Size = New System.Drawing.Size(422, 22)
        Me.mickRealMinutes.Text = "Spalte '&Diff (h:mm)' anzeigen"
        '
        'mickKorrVisible
        '
        Me.mickKorrVisible.CheckOnClick = True
        Me.mickKorrVisible.Name = "mickKorrVisible"
        Me.mickKorrVisible.Size = New System.Drawing.Size(422, 22)
        Me.mickKorrVisible.Text = "Spalte 'K&orr' anzeigen"
        Me.mickKorrVisible.ToolTipText = "Spalte beinhaltet ein Rufzeichen, wenn manuelle Buchungen an dem Tag vorliegen."
        '
        'mickKW
        '
        Me.mickKW.CheckOnClick = True
        Me.mickKW.Name = "mickKW"
        Me.mickKW.Size = New System.Drawing.Size(422, 22)
        Me.mickKW.Text = "Spalte '&KW' anzeigen"
        Me.mickKW.ToolTipText = "Zeigt die Kalenderwoche an."
        '
        'mickND
        '
        Me.mickND.CheckOnClick = True
        Me.mickND.Name = "mickND"
        Me.mickND.Size = New System.Drawing.Size(422, 22)
        Me.mickND.Text = "Spalte 'Nachtdienst' anzeigen"
        Me.mickND.ToolTipText = "Beinhaltet ein N, wenn an jenem Tag ein Nachtdienst geplant wurde."
        '
        'mickSollzeiten
        '
        Me.mickSollzeiten.Checked = True
        Me.mickSollzeiten.CheckOnClick = True
        Me.mickSollzeiten.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mickSollzeiten.Name = "mickSollzeiten"
        Me.mickSollzeiten.Size = New System.Drawing.Size(422, 22)
        Me.mickSollzeiten.Text = "Spalte '&Soll Arbeitszeit' anzeigen"
        '
        'mickVacPerDay
        '
        Me.mickVacPerDay.CheckOnClick = True
        Me.mickVacPerDay.Name = "mickVacPerDay"
        Me.mickVacPerDay.Size = New System.Drawing.Size(422, 22)
        Me.mickVacPerDay.Text = "Spalte '&Urlaub' anzeigen"
        Me.mickVacPerDay.ToolTipText = "Weist exklusiv die Ulaubsstunden aus."
        '
        'mickComment
        '
        Me.mickComment.CheckOnClick = True
        Me.mickComment.Name = "mickComment"
        Me.mickComment.Size = New System.Drawing.Size(422, 22)
        Me.mickComment.Text = "Spalte 'Kommentar' anzeigen"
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
        'dsYear
        '
        Me.dsYear.DateFormat = "yyyy"
        Me.dsYear.Image = My.Resources.ApoM_Icons.office_calendar
        Me.dsYear.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.dsYear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.dsYear.Name = "dsYear"
        Me.dsYear.Size = New System.Drawing.Size(124, 36)
        Me.dsYear.Text = "06.11.2015"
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
        'tscmdPrint
        '
        Me.tscmdPrint.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tscmdPrint.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miBuchungslistendruck, Me.miNewPageAfterSignature})
        Me.tscmdPrint.Image = My.Resources.ApoM_Icons.printer
        Me.tscmdPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tscmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tscmdPrint.Name = "tscmdPrint"
        Me.tscmdPrint.Size = New System.Drawing.Size(106, 36)
        Me.tscmdPrint.Text = "&Drucken"
        '
        'miBuchungslistendruck
        '
        Me.miBuchungslistendruck.Checked = True
        Me.miBuchungslistendruck.CheckOnClick = True
        Me.miBuchungslistendruck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.miBuchungslistendruck.Name = "miBuchungslistendruck"
        Me.miBuchungslistendruck.Size = New System.Drawing.Size(276, 22)
        Me.miBuchungslistendruck.Text = "Buchungsdetails mit andrucken"
        '
        'miNewPageAfterSignature
        '
        Me.miNewPageAfterSignature.CheckOnClick = True
        Me.miNewPageAfterSignature.Name = "miNewPageAfterSignature"
        Me.miNewPageAfterSignature.Size = New System.Drawing.Size(276, 22)
        Me.miNewPageAfterSignature.Text = "Seitenwechsel nach Unterschrift"
        '
        'dgZeittafel
        '
        Me.dgZeittafel.AllowUserToAddRows = False
        Me.dgZeittafel.AllowUserToDeleteRows = False
        Me.dgZeittafel.AllowUserToResizeRows = False
        Me.dgZeittafel.BackgroundColor = System.Drawing.Color.White
        Me.dgZeittafel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgZeittafel.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cKW, Me.cTagesdatum, Me.cDayFull, Me.cSollZeiten, Me.cSollZeit, Me.cISTZeiten, Me.cISTZeit, Me.cDiff, Me.cDiff2, Me.cDiffNeg, Me.cDiffPos, Me.cVacPerDay, Me.cND, Me.cKorrWarn, Me.cComment})
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgZeittafel.DefaultCellStyle = DataGridViewCellStyle17
        Me.dgZeittafel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgZeittafel.Location = New System.Drawing.Point(0, 117)
        Me.dgZeittafel.Name = "dgZeittafel"
        Me.dgZeittafel.ReadOnly = True
        Me.dgZeittafel.RowHeadersVisible = False
        Me.dgZeittafel.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgZeittafel.Size = New System.Drawing.Size(724, 308)
        Me.dgZeittafel.TabIndex = 2
        '
        'cKW
        '
        Me.cKW.DataPropertyName = "KW"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.NullValue = Nothing
        Me.cKW.DefaultCellStyle = DataGridViewCellStyle18
        Me.cKW.HeaderText = "KW"
        Me.cKW.Name = "cKW"
        Me.cKW.ReadOnly = True
        Me.cKW.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cKW.Visible = False
        '
        'cTagesdatum
        '
        Me.cTagesdatum.DataPropertyName = "Tagesdatum"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.cTagesdatum.DefaultCellStyle = DataGridViewCellStyle12
        Me.cTagesdatum.HeaderText = "Datum"
        Me.cTagesdatum.Name = "cTagesdatum"
        Me.cTagesdatum.ReadOnly = True
        Me.cTagesdatum.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cTagesdatum.Width = 54
        '
        'cDayFull
        '
        Me.cDayFull.DataPropertyName = "Day_ddd"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.cDayFull.DefaultCellStyle = DataGridViewCellStyle2
        Me.cDayFull.HeaderText = "Tag"
        Me.cDayFull.Name = "cDayFull"
        Me.cDayFull.ReadOnly = True
        Me.cDayFull.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDayFull.Width = 36
        '
        'cSollZeiten
        '
        Me.cSollZeiten.DataPropertyName = "Turnuszeiten"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cSollZeiten.DefaultCellStyle = DataGridViewCellStyle13
        Me.cSollZeiten.HeaderText = "Soll Arbeitszeit"
        Me.cSollZeiten.Name = "cSollZeiten"
        Me.cSollZeiten.ReadOnly = True
        Me.cSollZeiten.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cSollZeiten.Width = 106
        '
        'cSollZeit
        '
        Me.cSollZeit.DataPropertyName = "Tagessoll"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "F2"
        Me.cSollZeit.DefaultCellStyle = DataGridViewCellStyle14
        Me.cSollZeit.HeaderText = "Soll"
        Me.cSollZeit.MinimumWidth = 30
        Me.cSollZeit.Name = "cSollZeit"
        Me.cSollZeit.ReadOnly = True
        Me.cSollZeit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cSollZeit.Width = 30
        '
        'cISTZeiten
        '
        Me.cISTZeiten.DataPropertyName = "ISTZeiten"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cISTZeiten.DefaultCellStyle = DataGridViewCellStyle15
        Me.cISTZeiten.HeaderText = "IST Arbeitszeit"
        Me.cISTZeiten.Name = "cISTZeiten"
        Me.cISTZeiten.ReadOnly = True
        Me.cISTZeiten.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cISTZeiten.Width = 145
        '
        'cISTZeit
        '
        Me.cISTZeit.DataPropertyName = "TagesIST"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "F2"
        Me.cISTZeit.DefaultCellStyle = DataGridViewCellStyle16
        Me.cISTZeit.HeaderText = "Ist"
        Me.cISTZeit.MinimumWidth = 30
        Me.cISTZeit.Name = "cISTZeit"
        Me.cISTZeit.ReadOnly = True
        Me.cISTZeit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cISTZeit.Width = 30
        '
        'cDiff
        '
        Me.cDiff.DataPropertyName = "Diff"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "F2"
        Me.cDiff.DefaultCellStyle = DataGridViewCellStyle6
        Me.cDiff.HeaderText = "Diff"
        Me.cDiff.Name = "cDiff"
        Me.cDiff.ReadOnly = True
        Me.cDiff.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDiff.Width = 88
        '
        'cDiff2
        '
        Me.cDiff2.DataPropertyName = "Diff_Minutes"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.cDiff2.DefaultCellStyle = DataGridViewCellStyle7
        Me.cDiff2.HeaderText = "Diff (h:mm)"
        Me.cDiff2.MinimumWidth = 30
        Me.cDiff2.Name = "cDiff2"
        Me.cDiff2.ReadOnly = True
        Me.cDiff2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDiff2.Visible = False
        '
        'cDiffNeg
        '
        Me.cDiffNeg.DataPropertyName = "Diff_Neg"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.ForeColor = System.Drawing.Color.Red
        DataGridViewCellStyle19.Format = "F2"
        Me.cDiffNeg.DefaultCellStyle = DataGridViewCellStyle19
        Me.cDiffNeg.HeaderText = "Diff -"
        Me.cDiffNeg.Name = "cDiffNeg"
        Me.cDiffNeg.ReadOnly = True
        Me.cDiffNeg.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDiffNeg.Visible = False
        '
        'cDiffPos
        '
        Me.cDiffPos.DataPropertyName = "Diff_Pos"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "F2"
        Me.cDiffPos.DefaultCellStyle = DataGridViewCellStyle9
        Me.cDiffPos.HeaderText = "Diff +"
        Me.cDiffPos.Name = "cDiffPos"
        Me.cDiffPos.ReadOnly = True
        Me.cDiffPos.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cDiffPos.Visible = False
        '
        'cVacPerDay
        '
        Me.cVacPerDay.DataPropertyName = "VacPerDay"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.ForeColor = System.Drawing.Color.Red
        DataGridViewCellStyle20.Format = "F2"
        Me.cVacPerDay.DefaultCellStyle = DataGridViewCellStyle20
        Me.cVacPerDay.HeaderText = "Url"
        Me.cVacPerDay.Name = "cVacPerDay"
        Me.cVacPerDay.ReadOnly = True
        Me.cVacPerDay.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cVacPerDay.Visible = False
        '
        'cND
        '
        Me.cND.DataPropertyName = "ND"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.cND.DefaultCellStyle = DataGridViewCellStyle21
        Me.cND.HeaderText = "ND"
        Me.cND.Name = "cND"
        Me.cND.ReadOnly = True
        Me.cND.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cND.Visible = False
        '
        'cKorrWarn
        '
        Me.cKorrWarn.DataPropertyName = "KorrWarn"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cKorrWarn.DefaultCellStyle = DataGridViewCellStyle22
        Me.cKorrWarn.HeaderText = "Korr"
        Me.cKorrWarn.Name = "cKorrWarn"
        Me.cKorrWarn.ReadOnly = True
        Me.cKorrWarn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cKorrWarn.Visible = False
        '
        'cComment
        '
        Me.cComment.DataPropertyName = "Kommentar"
        Me.cComment.HeaderText = "Kommentar"
        Me.cComment.Name = "cComment"
        Me.cComment.ReadOnly = True
        Me.cComment.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cComment.Visible = False
        '
        'bwKontoBlock
        '
        Me.bwKontoBlock.WorkerSupportsCancellation = True
        '
        'tDelayKontoblock
        '
        Me.tDelayKontoblock.Interval = 1000
        '
        'ssFooter
        '
        Me.ssFooter.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslblStatus, Me.tslblInfoLeft, Me.tslblInfoRight})
        Me.ssFooter.Location = New System.Drawing.Point(3, 574)
        Me.ssFooter.Name = "ssFooter"
        Me.ssFooter.Size = New System.Drawing.Size(724, 23)
        Me.ssFooter.TabIndex = 76
        Me.ssFooter.Text = "StatusStrip1"
        '
        'tslblStatus
        '
        Me.tslblStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tslblStatus.Name = "tslblStatus"
        Me.tslblStatus.Size = New System.Drawing.Size(80, 18)
        Me.tslblStatus.Text = "[Fußnoten]"
        Me.tslblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tslblInfoLeft
        '
        Me.tslblInfoLeft.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tslblInfoLeft.Name = "tslblInfoLeft"
        Me.tslblInfoLeft.Size = New System.Drawing.Size(314, 18)
        Me.tslblInfoLeft.Spring = True
        Me.tslblInfoLeft.Text = "[Links] Vorjahr"
        '
        'tslblInfoRight
        '
        Me.tslblInfoRight.Name = "tslblInfoRight"
        Me.tslblInfoRight.Size = New System.Drawing.Size(314, 18)
        Me.tslblInfoRight.Spring = True
        Me.tslblInfoRight.Text = "[Rechts] Folgejahr"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 69)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgZeittafel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgAbwKonten)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgBuchungen)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgData)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TableLayoutPanel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(724, 505)
        Me.SplitContainer1.SplitterDistance = 425
        Me.SplitContainer1.TabIndex = 78
        '
        'dgBuchungen
        '
        Me.dgBuchungen.AllowUserToAddRows = False
        Me.dgBuchungen.AllowUserToDeleteRows = False
        Me.dgBuchungen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgBuchungen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgBuchungen.Location = New System.Drawing.Point(681, 37)
        Me.dgBuchungen.Name = "dgBuchungen"
        Me.dgBuchungen.ReadOnly = True
        Me.dgBuchungen.Size = New System.Drawing.Size(43, 39)
        Me.dgBuchungen.TabIndex = 79
        Me.dgBuchungen.Visible = False
        '
        'dgData
        '
        Me.dgData.AllowUserToAddRows = False
        Me.dgData.AllowUserToDeleteRows = False
        Me.dgData.AllowUserToResizeRows = False
        Me.dgData.BackgroundColor = System.Drawing.Color.White
        Me.dgData.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
        Me.dgData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cID, Me.cMinAnz, Me.cName, Me.cValue})
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.Color.LightBlue
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgData.DefaultCellStyle = DataGridViewCellStyle23
        Me.dgData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgData.Location = New System.Drawing.Point(272, 0)
        Me.dgData.Name = "dgData"
        Me.dgData.ReadOnly = True
        Me.dgData.RowHeadersVisible = False
        Me.dgData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgData.Size = New System.Drawing.Size(452, 76)
        Me.dgData.TabIndex = 1
        '
        'cID
        '
        Me.cID.DataPropertyName = "gID"
        DataGridViewCellStyle24.NullValue = "0"
        Me.cID.DefaultCellStyle = DataGridViewCellStyle24
        Me.cID.HeaderText = "gID"
        Me.cID.Name = "cID"
        Me.cID.ReadOnly = True
        Me.cID.Visible = False
        '
        'cMinAnz
        '
        Me.cMinAnz.DataPropertyName = "Kurz"
        Me.cMinAnz.HeaderText = "Kurz"
        Me.cMinAnz.MaxInputLength = 7
        Me.cMinAnz.Name = "cMinAnz"
        Me.cMinAnz.ReadOnly = True
        '
        'cName
        '
        Me.cName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.cName.DataPropertyName = "Name"
        Me.cName.HeaderText = "Gebühr"
        Me.cName.MaxInputLength = 35
        Me.cName.Name = "cName"
        Me.cName.ReadOnly = True
        '
        'cValue
        '
        Me.cValue.DataPropertyName = "Anzahl"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle25.Format = "N0"
        DataGridViewCellStyle25.NullValue = "0"
        Me.cValue.DefaultCellStyle = DataGridViewCellStyle25
        Me.cValue.HeaderText = "Anzahl"
        Me.cValue.MaxInputLength = 3
        Me.cValue.Name = "cValue"
        Me.cValue.ReadOnly = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 5
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lblND, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblNDValueDesc, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblBDValueDesc, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblNDValue, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblBDValue, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblNDValueDesc2, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblBDValueDesc2, 3, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(272, 76)
        Me.TableLayoutPanel2.TabIndex = 2
        '
        'lblND
        '
        Me.lblND.AutoSize = True
        Me.lblND.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblND, 3)
        Me.lblND.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblND.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblND.Location = New System.Drawing.Point(18, 0)
        Me.lblND.Name = "lblND"
        Me.lblND.Padding = New System.Windows.Forms.Padding(3)
        Me.lblND.Size = New System.Drawing.Size(236, 22)
        Me.lblND.TabIndex = 20
        Me.lblND.Text = "Bereitschaft und Nachtdienste"
        Me.lblND.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNDValueDesc
        '
        Me.lblNDValueDesc.AutoSize = True
        Me.lblNDValueDesc.Location = New System.Drawing.Point(16, 48)
        Me.lblNDValueDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblNDValueDesc.Name = "lblNDValueDesc"
        Me.lblNDValueDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblNDValueDesc.Size = New System.Drawing.Size(96, 20)
        Me.lblNDValueDesc.TabIndex = 4
        Me.lblNDValueDesc.Text = "Nachtdienste"
        '
        'lblBDValueDesc
        '
        Me.lblBDValueDesc.AutoSize = True
        Me.lblBDValueDesc.Location = New System.Drawing.Point(16, 24)
        Me.lblBDValueDesc.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblBDValueDesc.Name = "lblBDValueDesc"
        Me.lblBDValueDesc.Padding = New System.Windows.Forms.Padding(3)
        Me.lblBDValueDesc.Size = New System.Drawing.Size(152, 20)
        Me.lblBDValueDesc.TabIndex = 79
        Me.lblBDValueDesc.Text = "Bereitschaft (ausbez.)"
        '
        'lblNDValue
        '
        Me.lblNDValue.AutoSize = True
        Me.lblNDValue.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblNDValue.Location = New System.Drawing.Point(170, 48)
        Me.lblNDValue.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblNDValue.Name = "lblNDValue"
        Me.lblNDValue.Padding = New System.Windows.Forms.Padding(3)
        Me.lblNDValue.Size = New System.Drawing.Size(41, 20)
        Me.lblNDValue.TabIndex = 79
        Me.lblNDValue.Text = "0"
        Me.lblNDValue.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblBDValue
        '
        Me.lblBDValue.AutoSize = True
        Me.lblBDValue.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBDValue.Location = New System.Drawing.Point(170, 24)
        Me.lblBDValue.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblBDValue.Name = "lblBDValue"
        Me.lblBDValue.Padding = New System.Windows.Forms.Padding(3)
        Me.lblBDValue.Size = New System.Drawing.Size(41, 20)
        Me.lblBDValue.TabIndex = 79
        Me.lblBDValue.Text = "0,00"
        Me.lblBDValue.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNDValueDesc2
        '
        Me.lblNDValueDesc2.AutoSize = True
        Me.lblNDValueDesc2.Location = New System.Drawing.Point(213, 48)
        Me.lblNDValueDesc2.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblNDValueDesc2.Name = "lblNDValueDesc2"
        Me.lblNDValueDesc2.Padding = New System.Windows.Forms.Padding(3)
        Me.lblNDValueDesc2.Size = New System.Drawing.Size(43, 20)
        Me.lblNDValueDesc2.TabIndex = 81
        Me.lblNDValueDesc2.Text = "Tage"
        '
        'lblBDValueDesc2
        '
        Me.lblBDValueDesc2.AutoSize = True
        Me.lblBDValueDesc2.Location = New System.Drawing.Point(213, 24)
        Me.lblBDValueDesc2.Margin = New System.Windows.Forms.Padding(1, 2, 1, 2)
        Me.lblBDValueDesc2.Name = "lblBDValueDesc2"
        Me.lblBDValueDesc2.Padding = New System.Windows.Forms.Padding(3)
        Me.lblBDValueDesc2.Size = New System.Drawing.Size(21, 20)
        Me.lblBDValueDesc2.TabIndex = 80
        Me.lblBDValueDesc2.Text = "h"
        '
        'frmJahreszettel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(730, 600)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.tsHeader)
        Me.Controls.Add(Me.ssFooter)
        Me.FormStyle = Global.Base.ATForm.ATFormBorderStyle.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Image = My.Resources.ApoM_Icons.edit_paste
        Me.KeyPreview = True
        Me.MaximizeBox = True
        Me.MinimumSize = New System.Drawing.Size(650, 100)
        Me.Name = "frmJahreszettel"
        Me.Text = "Jahreszettel"
        Me.UnpinBox = True
        Me.Controls.SetChildIndex(Me.ssFooter, 0)
        Me.Controls.SetChildIndex(Me.tsHeader, 0)
        Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
        CType(Me.dgAbwKonten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsHeader.ResumeLayout(False)
        Me.tsHeader.PerformLayout()
        CType(Me.dgZeittafel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssFooter.ResumeLayout(False)
        Me.ssFooter.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgBuchungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgZeittafel As System.Windows.Forms.DataGridView
    Friend WithEvents tsHeader As System.Windows.Forms.ToolStrip
    Friend WithEvents tslblUsername As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsmiOptionen As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mickRealMinutes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mickKW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscmdRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents mickVacPerDay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mickSollzeiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mickND As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdKWBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents dsYear As DRATEREX.DateSelectorItem
    Friend WithEvents cmdKWForward As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents bwKontoBlock As System.ComponentModel.BackgroundWorker
    Friend WithEvents tDelayKontoblock As System.Windows.Forms.Timer
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mickDiffNegPos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mickKorrVisible As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mickState As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ssFooter As System.Windows.Forms.StatusStrip
    Friend WithEvents tslblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgAbwKonten As System.Windows.Forms.DataGridView
    Friend WithEvents tslblInfoLeft As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslblInfoRight As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgData As System.Windows.Forms.DataGridView
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblND As System.Windows.Forms.Label
    Friend WithEvents lblNDValue As System.Windows.Forms.Label
    Friend WithEvents lblNDValueDesc As System.Windows.Forms.Label
    Friend WithEvents lblBDValueDesc As System.Windows.Forms.Label
    Friend WithEvents lblBDValue As System.Windows.Forms.Label
    Friend WithEvents lblNDValueDesc2 As System.Windows.Forms.Label
    Friend WithEvents lblBDValueDesc2 As System.Windows.Forms.Label
    Friend WithEvents tscmdPrint As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents miBuchungslistendruck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cMinAnz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgBuchungen As System.Windows.Forms.DataGridView
    Friend WithEvents miNewPageAfterSignature As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mickComment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cKW As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cTagesdatum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDayFull As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cSollZeiten As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cSollZeit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cISTZeiten As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cISTZeit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDiff As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDiff2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDiffNeg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cDiffPos As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cVacPerDay As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cND As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cKorrWarn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cComment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cKonto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cUebertrag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cIst As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cSaldo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cBuchungen As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
