' Builds the duty-roster grid: its columns, the day labels with memo text boxes above the time
' columns, and one row per employee. NeuerDienstplan clears and recreates every column, tags each
' time column with its date, and calls MakeHeaderLabel once per day. MakeHeaderLabel chains each
' label to the previous one through PrevHeaderLabel, using GetDayHeaderSize and
' GetDayHeaderLocation. ResizeHeaderLabels later finds each day's columns by that date Tag and
' re-places the labels for a zoom factor. GetDienstplan loads and filters the members (using
' FilterMemberByGroup) and adds the rows, relying on the columns already existing, since its row
' values and per-cell settings are sized from them. All of these read the shared cbUnit.Text,
' prv_DayStart, prv_DayEnd and ColumnHeaders.
Imports Base
Imports Base.Extensions
Imports Chronos.Extensions

Partial Public Class frmDienstplanV2
    Inherits ATFormEx

    ''' <summary>
    ''' Rebuilds every grid column: twelve fixed columns at indices 0 to 11, which the code
    ''' addresses by index, then one time column per hour or half day in the range. Each time column
    ''' is tagged with its date, the day labels and memo boxes are created along the way, and the
    ''' grid width is fitted to the visible columns.
    ''' </summary>
    Private Sub NeuerDienstplan()

        Dim darkColor As Color = ColorTable.Background.Datagrid_HeaderCell_Dark
        Dim lightColor As Color = ColorTable.Background.Datagrid_HeaderCell_Light

        Dim curColor As Color = darkColor

        If ColumnHeaders Is Nothing Then
            ColumnHeaders = New List(Of ColumnHeaderInfo)
        Else
            ' Old entries are unhooked from the save handler before disposal so discarded text
            ' boxes stop routing saves here; clearing keeps ColumnHeaders in step with the labels
            ' about to be created.
            For Each Element In ColumnHeaders
                RemoveHandler Element.DataTextbox.SaveRequest, AddressOf DataTextboxes_SaveRequest
                Element.Dispose()
            Next
            ColumnHeaders.Clear()
        End If
        dgDienstplan.Columns.Clear()

        With dgDienstplan

            'Versteckte Spalten
            .Columns.Add("cfg_ID", "fg_ID")
            ' Each column is hidden by fixed index right after its Add, so indices must match the
            ' add order; GetDienstplan fills cells 0 to 10 positionally in this same order.
            .Columns(0).Visible = False
            .Columns.Add("cf_ID", "f_ID")
            .Columns(1).Visible = False
            .Columns.Add("cm_Farbe", "m_Farbe")
            .Columns(2).Visible = False
            .Columns.Add(New DataGridViewImageColumn With {.ImageLayout = DataGridViewImageCellLayout.Zoom, .Name = "cFoto", .HeaderText = ""})
            .Columns(3).Visible = False
            .Columns.Add("cm_ID", "m_ID")
            .Columns(4).Visible = False
            .Columns.Add("cKuerzel", "mKuerzel")
            .Columns(5).Visible = False

            'Info Spalten
            .Columns.Add(New DataGridViewImageColumn With {.ImageLayout = DataGridViewImageCellLayout.Zoom, .Name = "cEchtzeitStatus", .HeaderText = "", .Width = 20})
            .Columns(6).Visible = Me.mickShowEchtzeitStatus.Checked

            .Columns.Add("cMAName", "Mitarbeiter")
            .Columns(7).DefaultCellStyle.Font = New Drawing.Font("Tahoma", 10)
            .Columns(7).SortMode = DataGridViewColumnSortMode.NotSortable

            'Fest Eingestellte Spaltenbreiten für Spalten die nicht automatisch Anpassen sollen
            If mickShortNames.Checked Then
                .Columns(7).Width = 100
            Else
                .Columns(7).Width = 150
            End If

            .Columns.Add("cFunktionFarbe", "FunktionFarbe")
            .Columns(8).Visible = False

            'Funktion und Abteilung erst hinzufügen wenn feststeht das eine spalte angezeigt werden soll (für exakte Berechnung
            ' des Dienstplans, dieser wird erzeugt nach Spaltengröße (welche auch mit enthalten sind)
            If mickShortNames.Checked Then
                .Columns.Add("cFunktion", "Funk.")
                .Columns(9).Width = 50
            Else
                .Columns.Add("cFunktion", "Funktion")
                .Columns(9).Width = 110
            End If
            .Columns(9).DefaultCellStyle.Font = New Drawing.Font("Tahoma", 10)
            .Columns(9).SortMode = DataGridViewColumnSortMode.NotSortable
            ' Function and department columns are always added and only hidden through Visible, so
            ' the indices after them stay fixed whatever the menu settings are.
            .Columns(9).Visible = miShowFunction.Checked

            If mickShortNames.Checked Then
                .Columns.Add("cAbteilung", "Abt.")
                .Columns(10).Width = 50
            Else
                .Columns.Add("cAbteilung", "Abteilung")
                .Columns(10).Width = 80
            End If
            .Columns(10).DefaultCellStyle.Font = New Drawing.Font("Tahoma", 10)
            .Columns(10).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(10).Visible = miShowDepartment.Checked

            .Columns.Add("cSumHours", "h/W")
            .Columns(11).Width = DGLabelsHeight
            .Columns(11).DefaultCellStyle.Font = New Drawing.Font("Tahoma", 8)
            .Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(11).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(11).Visible = miShowSumHours.Checked

        End With

        'Spalten für Tageszeiten erstellen
        Dim SD As Date = StartDate.Date    'Startdatum bestimmen
        ' The end is moved to the following midnight so the last day counts fully: Monday to
        ' Sunday gives 7 days.
        Dim ED As Date = EndDate.Date.AddDays(1)  'Enddatum Bestimmen

        Dim ColCount As Integer = 0
        Select Case cbUnit.Text
            Case "Stunde"
#Disable Warning BC42016 ' Konvertierung von "Double" in "Integer".
                ' Total hours minus the hidden hours of each day. Example: 7 days, prv_DayStart 6,
                ' prv_DayEnd 22 gives 168 - 7 * (24 - 22 + 6) = 112 columns, 16 per day.
                ColCount = DateDiff(DateInterval.Hour, SD.Date, ED.Date) - DateDiff(DateInterval.Day, SD.Date, ED.Date) * (24 - prv_DayEnd + prv_DayStart)
#Enable Warning BC42016 ' Konvertierung von "Double" in "Integer".
            Case "Tag"
#Disable Warning BC42016 ' Konvertierung von "Double" in "Integer".
                ' Two columns per day, one for the morning and one for the afternoon.
                ColCount = DateDiff(DateInterval.Day, SD.Date, ED.Date) * 2
#Enable Warning BC42016 ' Konvertierung von "Double" in "Integer".
            Case "Woche"
                ' One column per 7 days; the Double quotient is converted implicitly to Integer.
                ColCount = DateDiff(DateInterval.Day, SD.Date, ED.Date) / 7
        End Select
        ' Turns the count into the inclusive upper bound of the 0-based loops below, e.g. 112
        ' columns become 0 To 111.
        ColCount -= 1

        ' iDay and iDate walk the time axis column by column; iHeaderCount decides when a day
        ' label is created in hour mode.
        Dim iDay As Integer = prv_DayStart
        Dim iDate As Date = StartDate.Date
        Dim iMonth As Integer = iDate.Month
        Dim iHeaderCount As Integer = 1

        'Für Spalten für Tage nach auflösung
        Dim tmpFont As New Font("Tahoma", 7)
        Dim MaxHeaderWidth As Integer
        Dim MaxHeaderHeight As Integer

        Select Case cbUnit.Text
            Case "Stunde"
                ' The widest and tallest hour string among the visible hours sets one uniform
                ' width for all hour columns and the header text height.
                For iHour As Integer = prv_DayStart To prv_DayEnd
                    Dim TimeStringSize As SizeF = iHour.ToString.MeasureString(tmpFont)
                    MaxHeaderWidth = Math.Max(MaxHeaderWidth, CInt(TimeStringSize.Width))
                    MaxHeaderHeight = Math.Max(MaxHeaderHeight, CInt(TimeStringSize.Height))
                Next
            Case "Tag"
                Dim TimeCount As Date = iDate
                ' Half-day columns alternate between a "dd." and an "MM." header, so both formats
                ' are measured.
                For iCol As Integer = 0 To ColCount
                    If iCol Mod 2 = 0 Then
                        Dim TimeStringSize As SizeF = iDate.ToString("dd.").MeasureString(tmpFont)
                        MaxHeaderWidth = Math.Max(MaxHeaderWidth, CInt(TimeStringSize.Width))
                        MaxHeaderHeight = Math.Max(MaxHeaderHeight, CInt(TimeStringSize.Height))
                    Else
                        Dim TimeStringSize As SizeF = iDate.ToString("MM.").MeasureString(tmpFont)
                        MaxHeaderWidth = Math.Max(MaxHeaderWidth, CInt(TimeStringSize.Width))
                        MaxHeaderHeight = Math.Max(MaxHeaderHeight, CInt(TimeStringSize.Height))
                    End If
                    TimeCount = TimeCount.AddDays(1)
                Next
        End Select

        ' The header row holds the measured text plus DGLabelsHeight of room for the day labels
        ' placed over it.
        dgDienstplan.ColumnHeadersHeight = MaxHeaderHeight + DGLabelsHeight
        ' Reset so the first label of the new plan is positioned from its column, not from a label
        ' of the previous plan.
        PrevHeaderLabel = Nothing

        For Columncount As Integer = 0 To ColCount

            'create a datagridview column
            Dim dataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
            With dataGridViewTextBoxColumn1

                'Zeigt den Inhalt des Datum objektes in der spalte an (für Headerinfo Tooltip)
                .Name = "cColumn_" & Columncount
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomLeft
                ' This date is how ResizeHeaderLabels finds each day's columns; it is set before
                ' iDate advances, so a day's last column still carries that day.
                .Tag = iDate
                dgDienstplan.EnableHeadersVisualStyles = False 'Erlaubt dienstplan spezifische Spaltenköpfe 

                'Tageszeitspezifische einstellungen
                Select Case cbUnit.Text
                    Case "Stunde"
                        .HeaderCell.Style.Font = tmpFont
                        .Width = MaxHeaderWidth
                        .HeaderCell.Style.BackColor = curColor
                        .HeaderText = iDay.ToString.PadLeft(2, "0"c)
                        ' Hours listed in DayNoon get a red header.
                        For Each x In DayNoon
                            If iDay = x Then .HeaderCell.Style.ForeColor = Drawing.Color.Red : Exit For
                        Next

                        'Für Spalten der Zeitleise
                        .HeaderCell.ToolTipText = iDate & ", " & iDay.ToString.PadLeft(2, "0"c) & ":00 - " & (iDay + 1).ToString.PadLeft(2, "0"c) & ":00" 'Info für zelle anzeigen
                        ' Advancing past the last visible hour closes the day: with prv_DayStart 6
                        ' and prv_DayEnd 22, the column headed 21 moves iDay to 22, which wraps it
                        ' to 6, moves to the next date, alternates the header color and resets the
                        ' counter to 0.
                        iDay += 1

                        Select Case iDay  'Prüfen wan Tag vorbei
                            Case prv_DayEnd
                                iDay = prv_DayStart
                                iDate = iDate.AddDays(1)
                                If curColor = darkColor Then
                                    curColor = lightColor
                                Else
                                    curColor = darkColor
                                End If
                                iHeaderCount = 0
                        End Select

                        ' The counter starts at 1 and restarts at 0 after each day, so it reaches
                        ' 2 on a day's second column. At that point the current column is not yet
                        ' added, so the grid's last column is the day's first hour, and
                        ' MakeHeaderLabel anchors the label there.
                        If iHeaderCount = 2 Then
                            MakeHeaderLabel(iDate.Date)
                        End If

                        iHeaderCount += 1

                    Case "Tag"

                        .HeaderCell.Style.Font = tmpFont
                        .Width = MaxHeaderWidth
                        .HeaderCell.Style.BackColor = curColor

                        ' An even column is the morning. The odd afternoon column closes the day:
                        ' it alternates the color, anchors the label at the morning column (the
                        ' grid's last column at this point), then moves iDate to the next day.
                        If Columncount Mod 2 = 0 Then
                            .HeaderCell.ToolTipText = iDate & ", " & "Vormittag" 'Info für zelle anzeigen
                            .HeaderText = iDate.ToString("dd.")
                            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomLeft
                        Else
                            .HeaderCell.ToolTipText = iDate & ", " & "Nachmittag" 'Info für zelle anzeigen
                            .HeaderText = iDate.ToString("MM.")
                            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
                            If curColor = darkColor Then
                                curColor = lightColor
                            Else
                                curColor = darkColor
                            End If
                            MakeHeaderLabel(iDate.Date)
                            iDate = iDate.AddDays(1)
                        End If

                End Select

            End With
            With dgDienstplan
                .Columns.Add(dataGridViewTextBoxColumn1)
                dataGridViewTextBoxColumn1.DefaultCellStyle.Font = New Drawing.Font("Tahoma", 7, FontStyle.Bold)
            End With
        Next Columncount

        ToggleMemoBoxes(mickMemos.Checked)

        ' The width covers all visible columns plus row headers and a vertical scroll bar. (Summed
        ' here: Mono's Columns.GetColumnsWidth counts no column as visible.)
        dgDienstplan.Width = dgDienstplan.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Sum(Function(c) c.Width) + 3 + dgDienstplan.RowHeadersWidth + SystemInformation.VerticalScrollBarWidth

    End Sub

    ''' <summary>
    ''' Creates the day label and the memo box beneath it for CurrentDate, sized and placed from the
    ''' grid's current last column. It records the pair with its date in ColumnHeaders and becomes
    ''' PrevHeaderLabel, so the next label starts at its right edge.
    ''' </summary>
    Private Sub MakeHeaderLabel(CurrentDate As Date)

        Dim HeaderSize As Size = GetDayHeaderSize(dgDienstplan.Columns(dgDienstplan.Columns.Count - 1), 1.0)
        Dim HeaderLocation As Drawing.Point = GetDayHeaderLocation(dgDienstplan.Columns(dgDienstplan.ColumnCount - 1), PrevHeaderLabel)

        Dim FT As String = ""
        Dim LabelString As String = ""
        Select Case cbUnit.Text
            Case "Stunde"
                ' The text format follows the visible hours per day, since fewer hours mean a
                ' narrower label: under 6 hours gives "dd.MM.", under 10 adds the short weekday,
                ' otherwise the full weekday; only the widest case calls GetFeiertag with False.
                If prv_DayEnd - prv_DayStart < 6 Then
                    FT = CurrentDate.GetFeiertag(True)
                    LabelString = CurrentDate.ToString("dd.MM.")
                ElseIf prv_DayEnd - prv_DayStart < 10 Then
                    FT = CurrentDate.GetFeiertag(True)
                    LabelString = CurrentDate.ToString("ddd, dd.MM.")
                Else
                    FT = CurrentDate.GetFeiertag(False)
                    LabelString = CurrentDate.ToString("dddd, dd.MM.")
                End If
            ' A day spans only two narrow columns here, so just the short weekday is shown.
            Case "Tag"
                FT = CurrentDate.GetFeiertag(True)
                LabelString = CurrentDate.ToString("ddd")
        End Select

        'Headerlabels erstellen
        Dim lblHeader As Label
        Dim txtHeader As DataTextbox
        lblHeader = New Label
        txtHeader = New DataTextbox

        ColumnHeaders.Add(New ColumnHeaderInfo(lblHeader, txtHeader, CurrentDate))

        AddHandler txtHeader.SaveRequest, AddressOf DataTextboxes_SaveRequest
        pDienstplan.Controls.Add(lblHeader)
        pDienstplan.Controls.Add(txtHeader)

        With lblHeader
            .Name = "lblHeader"
            .Font = HeaderLabelFont
            .Location = HeaderLocation
            .Size = HeaderSize
            .BorderStyle = BorderStyle.FixedSingle
            .BackColor = Drawing.Color.White

            ' The leading line break leaves the first line free for a holiday name, which is
            ' prepended below.
            .Text = Environment.NewLine & LabelString

            .TextAlign = ContentAlignment.BottomLeft

            'Feiertagsinfos, Sonntag einbeziehen?
            If FT.Length > 0 Then
                .ForeColor = Drawing.Color.Red
                .Text = FT & .Text
            ElseIf CurrentDate.DayOfWeek = DayOfWeek.Sunday Then
                .ForeColor = Drawing.Color.Red
            End If

            'Nachtdienst Einstellungen
            If Edition.CheckSilent(SoftwareEdition.Professional) Then
                If mickNachtdienst.Checked AndAlso Nachtdienst.IsNachtdienst(CurrentDate) Then
                    .BackColor = Drawing.Color.Blue
                    If mickFarbverlauf.Checked Then
                        .Image = .Image.BackgroundGradient(New Drawing.Point(.Size.Width, .Size.Height), Drawing.Color.Blue, Drawing.Color.LightBlue)
                    End If
                    .ForeColor = Drawing.Color.White
                ElseIf mickNachtdienst.Checked Then
                    .BackColor = Drawing.Color.LightBlue
                    If mickFarbverlauf.Checked Then
                        .Image = .Image.BackgroundGradient(New Drawing.Point(.Size.Width, .Size.Height), Drawing.Color.LightBlue, Drawing.Color.White)
                    End If
                End If
            End If

            ' Shrinking runs after text and font are final, so it fits the complete text.
            .TextShrinkToFit()

            .BringToFront()
            .Show()
        End With

        PrevHeaderLabel = lblHeader

        'DataTextbox
        With txtHeader
            .Name = "txtHeader"
            .Font = New Font("Verdana", 10)
            ' The memo box sits directly under the label with the same width, so it lines up with
            ' its day.
            .Location = New Drawing.Point(HeaderLocation.X, HeaderLocation.Y + HeaderSize.Height)
            .Width = HeaderSize.Width
            .Text = String.Empty
            .BackColor = SystemColors.Window
            .BorderStyle = BorderStyle.FixedSingle
            .MaxLength = 20
            .BringToFront()
            .Show()
        End With

    End Sub

    ''' <summary>
    ''' Re-places and rescales every day label and memo box for a zoom factor. Unlike
    ''' MakeHeaderLabel, each label is positioned from its own first column rather than chained to
    ''' the previous label. The header row height is then recalculated.
    ''' </summary>
    Private Sub ResizeHeaderLabels(zoom As Single)

        If ColumnHeaders Is Nothing Then Exit Sub

        Dim MaxLC As Integer = 0
        For Each HeaderInfo In ColumnHeaders

            'Labelgröße anpassen
            'lblHeader mit Datum suchen
            'Höhe von Spalte ermitteln und Label Position mit Höhe und Breite anpassen
            Dim col1 As DataGridViewColumn = Nothing
            Dim col2 As DataGridViewColumn = Nothing

            ' Scans all columns for those tagged with this day's date; col1, the first match,
            ' anchors the label.
            For Each t As DataGridViewColumn In dgDienstplan.Columns
                If t.Tag?.Equals(HeaderInfo.DateTime) Then
                    If col1 Is Nothing Then
                        col1 = t
                    ElseIf Not t.Tag?.Equals(HeaderInfo.DateTime) Then
                        Exit For
                    End If
                    col2 = t
                End If
            Next

            ' Passing no previous label forces the position to come from the column's own display
            ' rectangle.
            Dim DayHeaderLocation As Drawing.Point = GetDayHeaderLocation(col1, Nothing)
            Dim DayHeaderSize As Size = GetDayHeaderSize(col1, zoom)

            ' MaxLC keeps the tallest header text height over all days and feeds the final header
            ' height.
            MaxLC = CInt(Math.Max(MaxLC, col1.HeaderText.MeasureString(col1.HeaderCell.InheritedStyle.Font).Height))

            'Für Datagridview nicht zu klein machen (es würde sich sonst bei großem zoom in der Größe nicht anpassen)
            ' sofern kein Platz mehr sein sollte
            If dgDienstplan.Width < DayHeaderLocation.X + DayHeaderSize.Width Then dgDienstplan.Width = DayHeaderLocation.X + DayHeaderSize.Width + 30

            'Label, Änderung
            HeaderInfo.Label.Location = DayHeaderLocation
            HeaderInfo.Label.Size = DayHeaderSize

            ' The gradient image is rebuilt at the new label size; BackColor identifies the
            ' night-duty labels set up in MakeHeaderLabel.
            If mickFarbverlauf.Checked Then
                'NS Zellen ändern
                If HeaderInfo.Label.BackColor = Drawing.Color.Blue Then
                    HeaderInfo.Label.Image = HeaderInfo.Label.Image.BackgroundGradient(New Drawing.Point(HeaderInfo.Label.Size.Width, HeaderInfo.Label.Size.Height), Drawing.Color.Blue, Drawing.Color.LightBlue)
                ElseIf HeaderInfo.Label.BackColor = Drawing.Color.LightBlue Then
                    HeaderInfo.Label.Image = HeaderInfo.Label.Image.BackgroundGradient(New Drawing.Point(HeaderInfo.Label.Size.Width, HeaderInfo.Label.Size.Height), Drawing.Color.LightBlue, Drawing.Color.White)
                End If
            End If

            'Font jedes mal neu Laden mit angepasster Zoomgröße und Haltung des Fontstiels in der darauffolgenden ShrinkToFit Methode garantieren
            HeaderInfo.Label.Font = New Drawing.Font(HeaderLabelFont.Name, HeaderLabelFont.Size * zoom)
            HeaderInfo.Label.TextShrinkToFit()

            ' The memo box follows its label to the new position and width.
            HeaderInfo.DataTextbox.Width = DayHeaderSize.Width
            HeaderInfo.DataTextbox.Location = New Drawing.Point(DayHeaderLocation.X, DayHeaderLocation.Y + DayHeaderSize.Height)

        Next

        'Zeilenhöhe anpassen
        If mickMemos.Checked Then MaxLC += ColumnHeaders.First.DataTextbox.Height
        ' For example, with zoom 1.5, a DGLabelsHeight of 20 and a tallest text of 12, the header
        ' is 42 high, plus the first memo box's height when memos are shown.
        dgDienstplan.ColumnHeadersHeight = DGLabelsHeight * zoom + MaxLC

    End Sub

    ''' <summary>
    ''' A day label spans all columns of its day: column width times hours per day in hour mode, or
    ''' times 2 in half-day mode, plus 1. That extra pixel overlaps the next label, which starts at
    ''' Right - 1. Example: width 14, hours 6 to 22 gives 14 * 16 + 1 = 225. Other units keep one
    ''' column's width; the Single height is stored into an Integer.
    ''' </summary>
    Private Function GetDayHeaderSize(column As DataGridViewColumn, zoom As Single) As Size

        ' The column's width: Mono's HeaderCell.Size does not follow it.
        Dim HeaderSize As New Size(column.Width, 0)
        HeaderSize.Height = DGLabelsHeight * zoom

        Select Case cbUnit.Text
            Case "Stunde"
                HeaderSize.Width = HeaderSize.Width * (prv_DayEnd - prv_DayStart) + 1
            Case "Tag"
                HeaderSize.Width = HeaderSize.Width * 2 + 1
        End Select

        Return HeaderSize

    End Function

    ''' <summary>
    ''' The first label starts at the column's header cell (row -1), shifted by the panel's scroll
    ''' offset so it lands in the panel's coordinates. Later labels chain one pixel into the
    ''' previous label. All labels sit at the grid's top edge.
    ''' </summary>
    Private Function GetDayHeaderLocation(column As DataGridViewColumn, previousLabel As Label) As Drawing.Point

        Dim LabelLocation As Drawing.Point
        Dim LabelLeft As Integer
        If previousLabel Is Nothing Then
            'Kopfdatum  erstellen
            LabelLeft = dgDienstplan.GetCellDisplayRectangle(column.Index, -1, True).Left
            LabelLeft += pDienstplan.AutoScrollPosition.X
        Else
            LabelLeft = previousLabel.Bounds.Right - 1
        End If
        LabelLocation = New Drawing.Point(LabelLeft, dgDienstplan.Location.Y)
        Return LabelLocation

    End Function

    ''' <summary>
    ''' Removes members whose ID in column 0 is not among the selected group UIDs; with UIDs Nothing
    ''' every member stays, while an empty list removes all.
    ''' </summary>
    Private Sub FilterMemberByGroup()

        ' Reverts the deletions of the previous call, so each run filters from the full member
        ' list.
        dtMemberList.RejectChanges()

        If mgsGroups.UIDs IsNot Nothing Then
            ' Delete only marks rows; the DefaultView hides deleted rows, so the ToTable call in
            ' GetDienstplan sees just the kept members.
            For tmpRow As Integer = dtMemberList.Rows.Count - 1 To 0 Step -1
                Dim thisRow As DataRow = dtMemberList.Rows(tmpRow)
                Dim delThis As Boolean = True
                For Each UID As Integer In mgsGroups.UIDs
                    If DirectCast(thisRow.Item(0), Integer) = UID Then
                        delThis = False
                        Exit For
                    End If
                Next
                If delThis Then
                    thisRow.Delete()
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Loads the member list (only when the Enterprise check passes), extends the function and
    ''' department filters with entries found in it, and applies those filters and the group filter.
    ''' It then adds one grid row and one list of cell settings per member. If it fails, it rethrows
    ''' a wrapped exception, or returns False once the form is disposed.
    ''' </summary>
    Private Function GetDienstplan() As Boolean

        Zensavan.WriteLine("GetDienstplan...", Zensavan.LineTypes.Info)

        If Edition.CheckSilent(SoftwareEdition.Enterprise) Then

            'Funktionen und Departments grabben und befüllen

            dtMemberList = Query.Mitarbeiter.GetMemberList_CompGroupTasks(CompanyGroupID, CompanyId, StartDate, EndDate)


            Try
                ' The unchecked selections are saved so they can be restored after the filter
                ' lists are refilled.
                Dim frSel As List(Of Integer) = ccbFunctionFilter.GetUncheckedValues
                ' Drops entries added to the function list by the previous call, so HasChanges
                ' below reflects only this load.
                dtFunktionen.RejectChanges()
                Dim depSel As New List(Of Integer)
                If ccbDepartmentFilter.Visible Then
                    depSel = ccbDepartmentFilter.GetUncheckedValues
                    dtDepartments.RejectChanges()
                End If

                'einfach fix, für bestehende Filterkategorien passende Zeileneinträge suchen und laden vom Filter löschen falls nicht in Dienstplan befindlich
                'ungültige ZeileneinTräge und 0 Jahr werden dadurch auch entfernt
                For j As Integer = dtMemberList.Rows.Count - 1 To 0 Step -1

                    ' Walking backwards keeps the indices valid when Rows.Remove takes a row out.
                    ' Column 25 holding 1/1/1900 means no date; any other date before StartDate
                    ' removes the member.
                    Dim drMember As DataRow = dtMemberList.Rows(j)

                    Dim g As Date = DirectCast(drMember.Item(25), Date)
                    If g <> #1/1/1900# Then
                        If g < StartDate Then
                            dtMemberList.Rows.Remove(drMember)
                            Continue For
                        End If
                    End If

                    'rebuild Funktion
                    Dim mt As Integer = DirectCast(drMember.Item(12), Integer)
                    Dim mtBez As String = DirectCast(drMember.Item(13), String)
                    Dim mID As Integer = DirectCast(drMember.Item(2), Integer)
                    ' A function ID missing from dtFunktionen gets a new row with 0 in column 6
                    ' and the text "name (member ID)"; departments are handled the same way when
                    ' their filter is visible.
                    Dim contains As Boolean = False
                    For Each r As DataRow In dtFunktionen.Rows
                        If DirectCast(r.Item(0), Integer) = mt Then
                            contains = True
                        End If
                    Next
                    If Not contains Then
                        Dim nr = dtFunktionen.NewRow
                        nr(0) = mt
                        nr(6) = 0
                        nr(2) = mtBez & " (" & mID & ")"

                        dtFunktionen.Rows.Add(nr)

                    End If

                    If ccbDepartmentFilter.Visible Then
                        'rebuild Abeil
                        Dim abID As Integer = DirectCast(drMember.Item(14), Integer)
                        Dim abBez As String = DirectCast(drMember.Item(15), String)
                        Dim abcontains As Boolean = False
                        For Each s As DataRow In dtDepartments.Rows
                            If DirectCast(s.Item(0), Integer) = abID Then
                                abcontains = True
                            End If

                        Next
                        If Not abcontains Then
                            Dim nr = dtDepartments.NewRow
                            nr(0) = abID

                            nr(2) = abBez & " (" & mID & ")"

                            dtDepartments.Rows.Add(nr)

                        End If
                    End If

                Next

                ' After RejectChanges, HasChanges is true only if rows were added here, so the box
                ' is refilled and the saved selection restored only then.
                If dtFunktionen.HasChanges Then
                    FillCCB.Functions(ccbFunctionFilter, dtFunktionen)
                    ccbFunctionFilter.SetUncheckedValues(frSel)
                End If

                If (ccbDepartmentFilter.Visible AndAlso dtDepartments.HasChanges) Then
                    ccbDepartmentFilter.DataSource = dtDepartments
                    ccbDepartmentFilter.SetUncheckedValues(depSel)
                End If

            Catch ex As Exception
                ' Once the form is disposed the failure is swallowed and False is returned;
                ' otherwise it is wrapped and rethrown.
                If Not IsDisposed Then
                    Throw New Exception("Funktions und/oder Abteilungsfilter konnte nicht erweitert werden.", ex)
                End If
                Return False
            End Try

        End If

        'Mitarbeiterfilter löschen und schnell den standart datenlayer einsetzen
        dtMemberList.DefaultView.RowFilter = ccbFunctionFilter.CreateFilter

        ' The department filter is ANDed to the function filter only while its label is visible.
        If lblDeptFilter.Visible Then
            dtMemberList.DefaultView.RowFilter = dtMemberList.DefaultView.RowFilter.AddFilter(ccbDepartmentFilter.CreateFilter, StringExtensions.logOperator.[And])
        End If

        'Löscht Mitarbeiter welche nicht in der Gruppe tätig sind
        FilterMemberByGroup()

        Try
            ' Built locally and swapped into CS only after every row was added, so a failure
            ' leaves CS unchanged.
            Dim _cs As New List(Of List(Of CellSettings))
            'alle Mitarbeiter in Liste schreiben
            For Each dRow As DataRow In dtMemberList.DefaultView.ToTable.Rows

                'Mitarbeiter einer Liste hinzufügen

                Dim tempName As String
                ' Full mode joins columns 8 and 9; short mode appends column 9 cut with Cut(2)
                ' plus a dot, and only when column 9 is not empty.
                If Not mickShortNames.Checked Then
                    tempName = dRow.Item(8).ToString & " " & dRow.Item(9).ToString
                Else
                    tempName = dRow.Item(8).ToString
                    If dRow.Item(9).ToString <> String.Empty Then tempName &= " " & dRow.Item(9).ToString.Cut(2) & "."
                End If
                tempName = tempName.Trim

                ' Values fill fixed columns 0 to 10 in their order; the hours sum and the time
                ' columns stay empty here.
                dgDienstplan.Rows.Add(
                    prv_FirmengruppeID, ' firmeng_ID
                    dRow.Item(2), ' maID
                    dRow.Item(3), ' mFarbe
                    dRow.Item(21), ' Foto as object
                    dRow.Item(0), ' ID
                    dRow.Item(7), ' Kürzel
                    Nothing, ' EchtzeitStatus
                    tempName,
                    dRow.Item(11),
                    dRow.Item(13),
                    dRow.Item(15))

                _cs.Add(New List(Of CellSettings))
                ' The loop runs 0 To ColumnCount inclusive, giving ColumnCount + 1 settings per
                ' row.
                For i As Integer = 0 To dgDienstplan.ColumnCount
                    _cs.Last.Add(New CellSettings)
                Next

            Next
            CS.Clear()
            CS.AddRange(_cs)
            ' The company data is rebuilt for the current range on every load.
            cData = New TimePlanner.Data.Company(CompanyId, StartDate, EndDate, CurrentUser.Settings.Dienstplan.ShowPlannedAbsences)
        Catch ex As Exception
            If Not IsDisposed Then
                Throw New Exception("Unbehandelte Ausnahme beim Befüllen/Resizen des Dienstplans.", ex)
            End If
            Return False
        End Try

        Return True

    End Function

End Class
