Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports Base.Extensions

Namespace TimePlanner

#Region "Headers"
	<DesignTimeVisible(False)> _
	Public Class TimePlannerHeader
		Inherits System.Windows.Forms.Control
		Implements iWeekHeader

		Private _headerColumnsFont As New Font("Verdana", 9.0F)
		Private _headerDatesFont As New Font("Verdana", 9.0F)
		Private _headerTimeUnitsFont As New Font("Verdana", 9.0F)

		''' <value>The current date.</value>
		Public Property CurrentDate As Date Implements iWeek.CurrentDate
			Get
				Return _currentDate
			End Get
			Set(ByVal value As Date)
				_currentDate = value
				Invalidate()
			End Set
		End Property
		Private _currentDate As DateTime

		Public Property BorderColor As Color Implements iWeek.BorderColor
			Get
				Return _borderColor
			End Get
			Set(ByVal value As Color)
				_borderColor = value
				Invalidate()
			End Set
		End Property
		Private _borderColor As Color

		Public Property DayCount As Integer Implements iWeek.DayCount
			Get
				Return _dayCount
			End Get
			Set(ByVal value As Integer)
				_dayCount = value
				Invalidate()
			End Set
		End Property

		Private _dayCount As Integer = 1

		Public Property DayStart As Integer Implements iWeek.DayStart
			Get
				Return _dayStart
			End Get
			Set(ByVal value As Integer)
				_dayStart = value
				Invalidate()
			End Set
		End Property
		Private _dayStart As Integer = 7

		Public Property DayEnd As Integer Implements iWeek.DayEnd
			Get
				Return _dayEnd
			End Get
			Set(ByVal value As Integer)
				_dayEnd = value
				Invalidate()
			End Set
		End Property
		Private _dayEnd As Integer = 19

		Public Property LeftMargin As Integer Implements iWeek.LeftMargin
			Get
				Return _leftMargin
			End Get
			Set(ByVal value As Integer)
				_leftMargin = value
				Invalidate()
			End Set
		End Property

		''' <summary>
		''' Die Bezeichnung der vorderen fixen Spalten.
		''' Name, Bezeichnung, Telefon etc.
		''' </summary>
		''' <value>The columns.</value>
		Public Property Columns As DataColumns Implements iWeek.Columns
			Get
				Return _columns
			End Get
			Set(ByVal value As DataColumns)
				_columns = value
				Invalidate()
			End Set
		End Property
		Private _columns As New DataColumns

		Public Property HeaderColumnsFont As Font Implements iWeekHeader.HeaderColumnsFont
			Get
				Return _headerColumnsFont
			End Get
			Set(ByVal value As Font)
				_headerColumnsFont = value
				Invalidate()
			End Set
		End Property

		Public Property HeaderDatesFont As Font Implements iWeekHeader.HeaderDatesFont
			Get
				Return _headerDatesFont
			End Get
			Set(ByVal value As Font)
				_headerDatesFont = value
				Invalidate()
			End Set
		End Property

		Public Property HeaderTimeUnitsFont As Font Implements iWeekHeader.HeaderTimeUnitsFont
			Get
				Return _headerTimeUnitsFont
			End Get
			Set(ByVal value As Font)
				_headerTimeUnitsFont = value
				Invalidate()
			End Set
		End Property

		Public Property HeaderFillColor As Color Implements iWeekHeader.HeaderFillColor
			Get
				Return _headerFillColor
			End Get
			Set(ByVal value As Color)
				_headerFillColor = value
				Invalidate()
			End Set
		End Property
		Private _headerFillColor As Color

		Public Property HeaderFillLeftMarginColor As Color Implements iWeekHeader.HeaderFillLeftMarginColor
			Get
				Return _headerFillLeftMarginColor
			End Get
			Set(ByVal value As Color)
				_headerFillLeftMarginColor = value
				Invalidate()
			End Set
		End Property
		Private _headerFillLeftMarginColor As Color

		Public Property HeaderBackgroundColor As Color Implements iWeekHeader.HeaderBackgroundColor
			Get
				Return Me.BackColor
			End Get
			Set(ByVal value As Color)
				' No explicit Invalidate: the BackColor setter repaints the control itself.
				Me.BackColor = value
			End Set
		End Property

		Public Property HeaderStyleMode As HeaderStyle Implements iWeekHeader.HeaderStyleMode
			Get
				Return _headerStyleMode
			End Get
			Set(ByVal value As HeaderStyle)
				_headerStyleMode = value
				Invalidate()
			End Set
		End Property
		Private _headerStyleMode As HeaderStyle

		Public Property DatesIntervalMode As TimePlannerMode Implements iWeek.DatesIntervalMode
			Get
				Return _datesIntervalMode
			End Get
			Set(ByVal value As TimePlannerMode)
				_datesIntervalMode = value
				' Row bounds and Height are recomputed here and in the constructor; changing a header
				' font afterwards does not resize the header until the mode is set again.
				AutoResizeHeaderHeight()
				Invalidate()
			End Set
		End Property
		Private _datesIntervalMode As TimePlannerMode

		Private _leftMargin As Integer
		Private _RowRount As Integer ' Anzahl der Header Zeilen
		Private _HeaderRowBounds As New List(Of HeaderRow)

		Public Sub New()
			' MinimumSize keeps Height at 10 or more even when the two rows add up to less, so the
			' bottom line can then sit below row 1.
			Me.MinimumSize = New Size(10, 10)
			_RowRount = 2
			' Double buffering with all painting done in OnPaint avoids flicker; ResizeRedraw is
			' needed because every column width depends on Width.
			SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
			SetStyle(ControlStyles.ResizeRedraw, True)
			SetStyle(ControlStyles.Selectable, True)
			SetStyle(ControlStyles.AllPaintingInWmPaint, True)
			SetStyle(ControlStyles.UserPaint, True)
			AutoResizeHeaderHeight()
		End Sub

		Public Sub AutoResizeHeaderHeight()
			' Row 0 (dates or week labels) is as tall as the dates font, and row 1 is 1.5 times
			' the time-units font; the control height is their sum. With font heights 14 and 14
			' that is 14 + 21 = 35. DrawHeader reads rows 0 and 1, so this must have run before
			' the first paint. It is called from the constructor and the DatesIntervalMode setter,
			' and only Daily and Weekly add row 1.
			_HeaderRowBounds.Clear()
			Dim headerTop As Integer
			Dim headerHeight As Integer

			headerTop = 0
			headerHeight = _headerDatesFont.Height
			_HeaderRowBounds.Add(New HeaderRow(headerTop, headerHeight))
			headerTop = headerTop + headerHeight

			Select Case DatesIntervalMode
				Case TimePlannerMode.Weekly
					headerHeight = _headerTimeUnitsFont.Height
					' CInt rounds halves to even, so a 13 px font gives 19.5 -> 20 and a 15 px
					' font gives 22.5 -> 22.
					headerHeight = CInt(headerHeight * 1.5)
					_HeaderRowBounds.Add(New HeaderRow(headerTop, headerHeight))
					headerTop = headerTop + headerHeight
				Case TimePlannerMode.Daily
					headerHeight = _headerTimeUnitsFont.Height
					headerHeight = CInt(headerHeight * 1.5)
					_HeaderRowBounds.Add(New HeaderRow(headerTop, headerHeight))
					headerTop = headerTop + headerHeight
			End Select

			Me.Height = headerTop
		End Sub

		''' <summary>
		''' Überschrift mit DatumsInfo
		''' </summary>
		''' <param name="graphics">The graphics.</param>
		Private Sub DrawHeader(ByVal graphics As Graphics)
			Dim StartX As Integer = Me.Width - _leftMargin
			' Integer division, so leftover pixels stay blank at the right edge: width 730, margin
			' 100, 7 days gives 630 \ 7 = 90 px per day. A DayCount of 0 throws
			' DivideByZeroException here on every paint.
			Dim columnWidth As Integer = StartX \ _dayCount
			Dim StartHorizont As Integer = _leftMargin
			Dim StartVertikal As Integer = _leftMargin
			Dim startDate As Date = CurrentDate
			Dim currentWeekno As Integer = _currentDate.ToWeekNumber()
			Dim tempWeekno As Integer = currentWeekno
			Dim weekLineLeft, weekLineHorizont As Integer
			weekLineLeft = _leftMargin
			weekLineHorizont = _leftMargin

			' hintergründe zeichnen
			Me.FillBackground(graphics, New HeaderRow(0, Me.Height), Me.BackColor)
			' The first fill gives everything right of the margin BackColor; only row 1 is then
			' overlaid with HeaderFillColor, so row 0 keeps BackColor.
			If _HeaderRowBounds.Count > 1 Then Me.FillBackground(graphics, _HeaderRowBounds(1), _headerFillColor)

			'Horizontale Trennungslinien Zeichnen
			' aber nur die oberen. Die unteren werden in DrawLeftMargin gezeichnet
			Using pen As New Pen(BorderColor)
				' _RowRount is fixed at 2 to match the two rows built in AutoResizeHeaderHeight,
				' so this draws just the line at the top of row 1.
				For i As Integer = 1 To Math.Min(_RowRount, _HeaderRowBounds.Count) - 1
					graphics.DrawLine(pen, New Point(_leftMargin, _HeaderRowBounds(i).Top), New Point(Me.Width, _HeaderRowBounds(i).Top))
				Next
				'unterste linie in der Headerfarbe zeichnen.
				graphics.DrawLine(pen, New Point(0, Me.Height - 1), New Point(Me.Width, Me.Height - 1))
			End Using

			For i As Integer = 0 To _dayCount - 1
				Using brush As Brush = New SolidBrush(Color.Black), strFormT As New StringFormat, strFormUL As New StringFormat
					Dim dateString As String = String.Empty
					Dim rect As Rectangle = Nothing

					'Textausrichtung
					strFormT.Alignment = StringAlignment.Center
					strFormT.LineAlignment = StringAlignment.Center
					strFormUL.Alignment = StringAlignment.Near
					strFormUL.LineAlignment = StringAlignment.Far

					Dim pointStartTL As Point
					Dim pointStartBL As Point
					Select Case DatesIntervalMode
						Case TimePlannerMode.Daily
							rect = New Rectangle(StartVertikal, 0, columnWidth, _HeaderRowBounds(0).Height) 'Rectangle für den Tagestext
							' "ddd" takes the day name from the current culture, so the text width
							' varies with the UI language.
							graphics.DrawString(startDate.AddDays(i).ToString("ddd, dd.MM."), _headerDatesFont, brush, rect, strFormUL)
							pointStartTL = New Point(StartVertikal, 1)
							pointStartBL = New Point(StartVertikal, Me.Height - 2)

							'Stunden im Header
							For j As Integer = Me.DayStart + 1 To Me.DayEnd - 1

								' Computed inside the loop, so it is never reached when DayEnd -
								' DayStart is below 2 (the loop is then empty). With 90 px columns
								' and hours 7 to 19 this is 90 \ 12 = 7 px.
								Dim hourwidth As Integer = columnWidth \ (Me.DayEnd - Me.DayStart)
								Dim a As Integer = j - Me.DayStart
								Dim pointStartTLTMP As Point = New Point((StartVertikal + (hourwidth * a)), _HeaderRowBounds(1).Height)
								Dim pointStartBLTMP As Point = New Point((StartVertikal + (hourwidth * a)), (Me.Height - 2))
								' A zero-width layout rectangle with centred alignment places the
								' hour label centred on the hour boundary x, e.g. j = 8 with
								' DayStart 7 lands at the column left + 7.
								rect = New Rectangle((StartVertikal + (hourwidth * a)), _HeaderRowBounds(1).Top, 0, _HeaderRowBounds(1).Height)
								graphics.DrawString(j.ToString(), _headerTimeUnitsFont, brush, rect, strFormT)

							Next
							Exit Select

						Case TimePlannerMode.Weekly

							'Die Kalenderwochen im Header
							tempWeekno = startDate.AddDays(i).ToWeekNumber()
							' The first day line runs from the top so it also borders row 0 at the
							' left margin; later day lines start below row 0 so they do not cut
							' through the week labels.
							pointStartTL = New Point(StartVertikal, If(i = 0, 0, _HeaderRowBounds(0).Height))
							pointStartBL = New Point(StartVertikal, Me.Height - 2)

							' startDate equals CurrentDate, so day 0 never changes the week. A
							' finished week's label spans from weekLineLeft to this day's left
							' edge: margin 100, 90 px days, change at day 3 gives x 100 with width
							' 270.
							If currentWeekno <> tempWeekno Then
								'nur beim Wechsel der Kalenderwoche.
								weekLineHorizont = StartVertikal 'die derzeitige Position im Control Speichern
								rect = New Rectangle(weekLineLeft, 0, weekLineHorizont - weekLineLeft, _HeaderRowBounds(0).Height)
								' The week number comes from ToWeekNumber in Base.Extensions; the
								' boundary line is drawn in row 0 only.
								graphics.DrawString("KW " & currentWeekno, _headerDatesFont, brush, rect, strFormUL)

								' trennstrich zur Kalenderwochenänderung
								Using pen As New Pen(BorderColor)
									graphics.DrawLine(pen, weekLineHorizont, 0, weekLineHorizont, _HeaderRowBounds(0).Height)
								End Using

								'Für den nächsten Schreibabschnitt die aktuale Position Speichern
								currentWeekno = tempWeekno
								weekLineLeft = StartVertikal

							End If

							' The last day closes the still-open week span at the control's right
							' edge; when all days fall in one week this is the only label drawn.
							If i = _dayCount - 1 Then
								'nach abschluss des Header-Feldes für diese Spalte
								weekLineHorizont = Me.Width
								rect = New Rectangle(weekLineLeft, 0, weekLineHorizont - weekLineLeft, _HeaderRowBounds(0).Height)
								graphics.DrawString("KW " & currentWeekno, _headerDatesFont, brush, rect, strFormUL)
							End If

					End Select

					'vertikale seitliche Trennungslinien zeichnen
					Using pen As New Pen(BorderColor)
						graphics.DrawLine(pen, pointStartTL, pointStartBL)
					End Using

					StartHorizont = StartVertikal
					StartVertikal = StartVertikal + columnWidth

					'header datum
					If DatesIntervalMode = TimePlannerMode.Weekly Then
						' In weekly mode each day's date fills its whole column in row 1, where
						' the daily view puts hour numbers instead.
						dateString = startDate.AddDays(i).ToString("dd.MM.")
						rect = New Rectangle(StartHorizont, _HeaderRowBounds(1).Top, StartVertikal - StartHorizont, _HeaderRowBounds(1).Height)
						graphics.DrawString(dateString, _headerTimeUnitsFont, brush, rect, strFormT)
					End If
				End Using
			Next
		End Sub

		Private Sub FillBackground(g As Graphics, r As HeaderRow, c As Color)
			' Covers only the area right of LeftMargin; the margin itself is filled in
			' DrawLeftMargin.
			Dim rect As New Rectangle(_leftMargin, r.Top, Width - _leftMargin, r.Height)
			If HeaderStyleMode = HeaderStyle.Aqua Then
				Using b As LinearGradientBrush = TimePlannerColorTable.HeaderGradientBackBrush(rect, c)
					g.FillRectangle(b, rect)
				End Using
			Else
				Using b As New SolidBrush(c)
					g.FillRectangle(b, rect)
				End Using
			End If
		End Sub

		Private Sub DrawLeftMargin(ByVal graphics As Graphics)
			Dim columnHorizont As Integer = 0
			Dim rect As New Rectangle(0, 0, _leftMargin, Me.Height)
			If HeaderStyleMode = HeaderStyle.Aqua Then
				Using b As LinearGradientBrush = TimePlannerColorTable.HeaderGradientBackBrush(rect, _headerFillLeftMarginColor)
					graphics.FillRectangle(b, rect)
				End Using
			Else
				Using b As New SolidBrush(_headerFillLeftMarginColor)
					graphics.FillRectangle(b, rect)
				End Using
			End If
			For i As Integer = 0 To _columns.Count - 1
				Dim columnWidth As Integer = _columns.Item(i).Width
				If i = Columns.Count - 1 Then
					' The last fixed column's text area stretches to the end of the margin:
					' LeftMargin 200 with widths 80 and 60 gives the last text 120 px.
					columnWidth = LeftMargin - columnHorizont
				End If
				Dim left As New Rectangle(columnHorizont, 0, columnWidth, Me.Height)
				Dim strFormat As New StringFormat()
				strFormat.Alignment = StringAlignment.Near
				strFormat.LineAlignment = StringAlignment.Far
				Using brush As Brush = New SolidBrush(Color.Black)
					graphics.DrawString(Me.Columns.Item(i).Text, _headerColumnsFont, brush, left, strFormat)
				End Using
				' Advances by the declared width, not the stretched one; no divider follows the
				' last column because the first day line at LeftMargin closes it.
				columnHorizont = columnHorizont + Me.Columns.Item(i).Width
				Dim pointStart As New Point(columnHorizont, 0)
				Dim pointEnd As New Point(columnHorizont, Me.Height - 2)
				Using pen As New Pen(BorderColor)
					If i < (Me.Columns.Count - 1) Then
						graphics.DrawLine(pen, pointStart, pointEnd)
					End If
				End Using
			Next

		End Sub

		Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
			If Me.Height > 1 Then 'we need at least 1 pixel for the line at the bottom
				If Columns IsNot Nothing Then
					DrawLeftMargin(e.Graphics)
				End If
				' Must run after DrawLeftMargin: the bottom border line starts at x = 0, and the
				' margin fill would otherwise paint over its left part.
				DrawHeader(e.Graphics)
			End If
			MyBase.OnPaint(e)
		End Sub

		Friend Class HeaderRow

			Public Property Top As Integer
			Public Property Height As Integer

			Public Sub New()

			End Sub

			Public Sub New(_top As Integer, _height As Integer)
				Me.Top = _top
				Me.Height = _height
			End Sub


		End Class

	End Class

#End Region

#Region "TextBox"

	''' <summary>
	''' Wird als Edit-Textbox verwendet.
	''' </summary>
	<DesignTimeVisible(False)> _
	Public Class TimePlannerTextBox
		Inherits System.Windows.Forms.TextBox

		Public Sub New(ByVal calendar As TimePlannerGrid)
			_calendar = calendar
		End Sub

		Public ReadOnly Property Calendar As TimePlannerGrid
			Get
				Return _calendar
			End Get
		End Property
		Private _calendar As TimePlannerGrid

	End Class

#End Region

#Region "Row"

	''' <summary>
	''' Collection von Rows.
	''' </summary>
	Public Class TimePlannerRowCollection
		Inherits List(Of TimePlannerRow)

		Private ReadOnly _calendar As TimePlannerGrid
		Public ReadOnly Property Calendar As TimePlannerGrid
			Get
				Return _calendar
			End Get

		End Property

		Friend Sub New(ByVal c As TimePlannerGrid)
			_calendar = c
		End Sub

		''' <summary>
		''' Add Row to the Grid
		''' </summary>
		''' <param name="row">The row.</param>
		Public Overloads Function Add(ByVal row As TimePlannerRow) As TimePlannerRow
			' The row, its item collection and each item are all pointed at this grid before it is
			' stored; a row without items gets an empty collection.
			row.Calendar = _calendar
			If row.Items Is Nothing Then
				row.Items = New TimePlannerItemCollection(_calendar)
			Else
				row.Items.Calendar = _calendar
				For Each it As TimePlannerItem In row.Items
					it.Calendar = _calendar
				Next
			End If
			MyBase.Add(row)
			_calendar.Invalidate()
			Return row
		End Function

		''' <summary>
		'''  Add a new Row to the Grid. empty or prefilled
		''' </summary>
		''' <param name="index">Location der neuen Zelle in der Grid.</param>
		''' <param name="row">add row Klasse.</param>
		''' <returns></returns>
		Public Function Insert(ByVal index As Integer, ByVal row As TimePlannerRow) As TimePlannerRow
			' The row is wired to this grid before List.Insert checks the index, so a bad index
			' throws after the row already refers to this grid.
			RowAdd(row)
			MyBase.Insert(index, row)
			_calendar.Invalidate()
			Return row
		End Function

		''' <summary>
		'''   Add new Row to the Grid
		''' </summary>
		''' <param name="index">Location der neuen Zelle in der Grid.</param>
		''' <param name="ColumnRows">Die Spalten mit den Spaltenüberschriften</param>
		''' <param name="PlannerItem">Die Items in der Zeitachse. Klasse TimePlannerItem.</param>
		''' <returns></returns>
		Public Function Insert(ByVal index As Integer, ByVal ColumnRows As DataColumns, ByVal PlannerItem As TimePlannerItemCollection) As TimePlannerRow
			Dim NewRow As TimePlannerRow = RowAdd(ColumnRows, PlannerItem)
			MyBase.Insert(index, NewRow)
			_calendar.Invalidate()
			Return NewRow
		End Function

		Private Sub RowAdd(ByVal row As TimePlannerRow)
			row.Calendar = _calendar
			If row.Items Is Nothing Then
				row.Items = New TimePlannerItemCollection(_calendar)
			Else
				row.Items.Calendar = _calendar
				For Each it As TimePlannerItem In row.Items
					it.Calendar = _calendar
				Next
			End If
		End Sub

		Private Function RowAdd(ByVal ColumnRows As DataColumns, ByVal PlannerItem As TimePlannerItemCollection) As TimePlannerRow
			Dim NewRow As New TimePlannerRow(_calendar)
			' A Nothing item list becomes an empty collection for this grid; ColumnRows is stored
			' as given and may be Nothing.
			If PlannerItem Is Nothing Then PlannerItem = New TimePlannerItemCollection(_calendar)
			For Each it As TimePlannerItem In PlannerItem
				it.Calendar = _calendar
			Next
			NewRow.Items = PlannerItem
			NewRow.Columns = ColumnRows
			Return NewRow
		End Function
		''' <summary>
		''' Add new Row to the Grid.
		''' </summary>
		''' <param name="ColumnRows">Die Spalten mit den Spaltenüberschriften</param>
		''' <param name="PlannerItem">Die Items in der Zeitachse. Klasse TimePlannerItem.</param>
		Public Overloads Function Add(ByVal ColumnRows As DataColumns, ByVal PlannerItem As TimePlannerItemCollection) As TimePlannerRow
			Dim NewRow As New TimePlannerRow(_calendar)
			If PlannerItem Is Nothing Then PlannerItem = New TimePlannerItemCollection(_calendar)
			For Each it As TimePlannerItem In PlannerItem
				it.Calendar = _calendar
			Next
			NewRow.Items = PlannerItem
			NewRow.Columns = ColumnRows
			MyBase.Add(NewRow)
			_calendar.Invalidate()
			Return NewRow
		End Function
		''' <summary>
		''' Remove Row from Grid
		''' </summary>
		''' <param name="row">The row.</param>
		Public Overloads Sub Remove(ByVal row As TimePlannerRow)
			' Hides List.Remove: a row that is not in the list removes nothing, and the grid is
			' still repainted.
			MyBase.Remove(row)
			ClearRowIndex()
			_calendar.Invalidate()
		End Sub

		''' <summary>
		''' Remove Row from Grid
		''' </summary>
		''' <param name="rowIndex">Index of the row (begins with 0).</param>
		Public Overloads Sub Remove(ByVal rowIndex As Integer)
			Dim row As TimePlannerRow = Me.ElementAt(rowIndex)
			' ElementAt runs first, so an out-of-range index throws before the layers are reset or
			' anything is removed.
			_calendar.ResetLayers()
			MyBase.Remove(row)
			ClearRowIndex()
			_calendar.Invalidate()
		End Sub
		''' <summary>
		''' clears the row
		''' </summary>
		Public Overloads Sub Clear()
			MyBase.Clear()
			' Emptying the grid restores the cell height kept in OldCellHeight.
			_calendar.GridCellHeight = _calendar.OldCellHeight
			ClearRowIndex()
			_calendar.Invalidate()
		End Sub
		Private Sub ClearRowIndex()
			' Only an index past the end is reset to -1. Removing a row before the selected one
			' keeps the same index, which then points at the following row. With 5 rows and row 4
			' selected, removing any row gives Count 4, so the selection becomes -1.
			If _calendar.SelectedRowIndex >= MyBase.Count Then
				_calendar.SetSelectedRowIndex(-1)
			End If
		End Sub
	End Class
#End Region

#Region "New Class DataValue"
	Public Class DataValue

		Private m_name As String
		Private m_text As String
		Private m_width As Integer
		Private m_data As ValueColorCollection

		Public Sub New(ByVal name As String, ByVal text As String, ByVal width As Integer, ByVal data As ValueColorCollection)
			m_name = name
			m_data = data
			m_width = width
			m_text = text
		End Sub

		Public Property Name() As [String]
			Get
				Return m_name
			End Get
			Set(ByVal value As [String])
				m_name = value
			End Set
		End Property

		Public Property Text() As [String]
			Get
				Return m_text
			End Get
			Set(ByVal value As [String])
				m_text = value
			End Set
		End Property

		Public Property Width() As Integer
			Get
				Return m_width
			End Get
			Set(ByVal value As Integer)
				m_width = value
			End Set
		End Property

		Public Property Data() As ValueColorCollection
			Get
				Return m_data
			End Get
			Set(ByVal value As ValueColorCollection)
				m_data = value
			End Set
		End Property

	End Class
#End Region

#Region "New Class ValueColor"
	''' <summary>
	''' a Color. for example a value marker of value
	''' </summary>
	Public Class ValueColor

		Private m_text As String
		Private m_datacolor As Color

		''' <summary>
		''' a Color. for example a value marker of value
		''' </summary>
		Public Sub New(ByVal name As String, ByVal color As Color)
			m_text = name
			m_datacolor = color
		End Sub

		''' <summary>
		''' hint for the text
		''' </summary>
		Public Property Text() As [String] 'text that is shown, when someone hovers over the colored square
			Get
				Return m_text
			End Get
			Set(ByVal value As [String])
				m_text = value
			End Set
		End Property

		''' <summary>
		''' the color of the value
		''' </summary>
		Public Property DataColor() As Color 'color to dispaly
			Get
				Return m_datacolor
			End Get
			Set(ByVal value As Color)
				m_datacolor = value
			End Set
		End Property
	End Class

	''' <summary>
	''' List of colors
	''' </summary>
	Public Class ValueColorCollection
		Inherits List(Of ValueColor)

		Private ReadOnly _calendar As TimePlannerGrid
		Public ReadOnly Property Calendar As TimePlannerGrid
			Get
				Return _calendar
			End Get

		End Property

		Friend Sub New(ByVal c As TimePlannerGrid)
			_calendar = c
		End Sub

		''' <summary>
		''' adds a Colorstaus 
		''' </summary>
		''' <param name="text">Text des Markers</param>
		''' <param name="color">Backcolor</param>
		Public Overloads Sub Add(ByVal text As String, ByVal color As Color)
			Dim myvalue As New ValueColor(text, color)
			MyBase.Add(myvalue)
			' Calendar is Nothing for marker lists created under a DataColumns without a grid;
			' additions are then not repainted automatically.
			If Calendar IsNot Nothing Then
				Calendar.Invalidate()
			End If
		End Sub
		''' <summary>
		''' adds a Colorstaus 
		''' </summary>
		''' <param name="text">Text des Markers</param>
		Public Overloads Sub Add(ByVal text As String)
			' Markers added by text only are shown in black.
			Dim myvalue As ValueColor = New ValueColor(text, Color.Black)
			MyBase.Add(myvalue)
			If Calendar IsNot Nothing Then
				Calendar.Invalidate()
			End If
		End Sub
		Public Overloads Sub Clear()
			MyBase.Clear()
			If Calendar IsNot Nothing Then
				Calendar.Invalidate()
			End If
		End Sub
	End Class

#End Region

#Region "Column & ColorCollection"
	''' <summary>
	''' Die Bezeichnung der vorderen fixen Spalten.
	''' Name, Bezeichnung, Telefon etc.
	''' </summary>
	Public Class DataColumns

		Private ReadOnly _calendar As TimePlannerGrid
		Public ReadOnly Property Calendar As TimePlannerGrid
			Get
				Return _calendar
			End Get

		End Property
		Friend row As System.Collections.ArrayList

		Public Sub New(ByVal c As TimePlannerGrid)
			_calendar = c
			row = New System.Collections.ArrayList()
			' Only a grid that already has Columns is copied from; while the grid's own Columns is
			' still Nothing, the new list starts empty.
			If Not (Calendar Is Nothing) AndAlso Not (Calendar.Columns Is Nothing) Then

				'copy in case of preset columns
				For i As Integer = 0 To Calendar.Columns.row.Count - 1
					Dim val As DataValue = DirectCast(Calendar.Columns.row(i), DataValue)
					' Only Name, Text and Width are copied; each copy gets a new, empty marker
					' list, so existing markers are not carried over.
					Add(val.Name, val.Text, val.Width)
				Next
			End If
		End Sub
		Public Sub New()
			row = New System.Collections.ArrayList()
		End Sub

		''' <summary>
		''' Add columns to be displayed
		''' </summary>
		''' <param name="ColumnName">Name of column to be displayed (key) it must be unique</param>
		''' <param name="Text">the text to be displayed</param>
		Public Overloads Sub Add(ByVal ColumnName As String, ByVal Text As String, width As Integer)
			' Each column gets its own marker list bound to Calendar. With the parameterless
			' constructor Calendar is Nothing, so marker changes on these columns do not repaint
			' any grid.
			Dim myvalue As New ValueColorCollection(Calendar)
			row.Add(New DataValue(ColumnName, Text, width, myvalue))
		End Sub
		''' <summary>
		''' Löscht die Werte der Spalten.
		''' </summary>
		Public Overloads Sub Clear()
			' Only the marker values are removed; the columns themselves and Count stay unchanged.
			For Each v As DataValue In row
				v.Data.Clear()
			Next

		End Sub

		''' <summary>
		''' Anzahl der festen Spalten
		''' </summary>
		''' <value>The count.</value>
		''' <returns>integer</returns>
		Public ReadOnly Property Count() As Integer
			Get
				Return row.Count
			End Get
		End Property

		''' <summary>
		''' Zugriff auf eine Spalte per Index.
		''' </summary>
		''' <param name="column">Die Spalten-Indexnummer (beginnend bei 0).</param>
		''' <returns>The <see cref="DataValue"/> at the specified index.</returns>
		Default Public Property Item(ByVal column As Integer) As DataValue
			Get
				' An index outside 0 to Count - 1 throws ArgumentOutOfRangeException from the
				' ArrayList.
				Return DirectCast(row.Item(column), DataValue)
			End Get
			Set(ByVal value As DataValue)
				row(column) = value
			End Set
		End Property

		''' <summary>
		''' Sucht nach dem Index einer Spalteninformation.
		''' </summary>
		''' <param name="name">Der Spaltenname.</param>
		''' <returns>Integer mit dem Spaltenindex.</returns>
		''' <exception cref="Exception">Der Spaltenname kann nicht gefunden werden.</exception>
		Private Function FindColumn(ByVal name As String) As Integer
			For i As Integer = 0 To row.Count - 1
				Dim value As DataValue = DirectCast(row.Item(i), DataValue)
				' Names are not checked for uniqueness on Add, so the first match wins and later
				' duplicates are reachable only by index.
				If value.Name = name Then
					Return i
				End If
			Next
			' A plain Exception is thrown, so callers of the name indexer cannot catch a narrower
			' type.
			Throw New Exception(String.Format("Column '{0}' wurde nicht gefunden.", name))
		End Function

		''' <summary>
		''' Get a column by its internal name
		''' </summary>
		''' <param name="name">the name of the column</param>
		''' <returns>The <see cref="DataValue"/> with the specified name.</returns>
		''' <exception cref="Exception">Der Spaltenname kann nicht gefunden werden.</exception>
		Default Public Property Item(ByVal name As String) As DataValue
			Get
				Return Me.Item(Me.FindColumn(name))
			End Get
			Set(ByVal value As DataValue)
				' Only replaces an existing column; an unknown name throws instead of adding one.
				Me.Item(Me.FindColumn(name)) = value
			End Set
		End Property


	End Class
#End Region

#Region "Row Events"
	''' <summary>
	''' Encapsulates Row related arguments for events
	''' </summary>
	Public Class RowEventArgs
		Inherits EventArgs

		Private _row As TimePlannerRow
		''' <summary>
		''' Create RowEventArgs
		''' </summary>
		Public Sub New(ByVal row As TimePlannerRow)
			_row = row
		End Sub

		''' <summary>
		''' The row to which the event is related
		''' </summary>
		Public ReadOnly Property Row() As TimePlannerRow
			Get
				Return _row
			End Get
		End Property
	End Class

	Friend Class CoordColumn

		Private m_Column As Integer
		Private m_FirstCoord As Integer
		Private m_SecondCoord As Integer
		Private m_DateValue As Date

		Public Sub New(columnIndex As Integer, firstCoordinate As Integer, secondCoordinate As Integer, columnDate As Date)
			Column = columnIndex
			FirstCoord = firstCoordinate
			SecondCoord = secondCoordinate
			DateValue = columnDate
		End Sub

		Public Property Column() As Integer
			Get
				Return m_Column
			End Get
			Set(value As Integer)
				m_Column = value
			End Set
		End Property

		Public Property FirstCoord() As Integer
			Get
				Return m_FirstCoord
			End Get
			Set(value As Integer)
				m_FirstCoord = value
			End Set
		End Property

		Public Property SecondCoord() As Integer
			Get
				Return m_SecondCoord
			End Get
			Set(value As Integer)
				m_SecondCoord = value
			End Set
		End Property

		Public Property DateValue() As Date
			Get
				Return m_DateValue
			End Get
			Set(value As Date)
				m_DateValue = value
			End Set
		End Property
	End Class

	Friend Class CoordRow

		Private m_RowIndex As Integer
		Private m_FirstCoord As Integer
		Private m_SecondCoord As Integer

		Public Sub New(row As Integer, firstCoordinate As Integer, secondCoordinate As Integer)
			RowIndex = row
			FirstCoord = firstCoordinate
			SecondCoord = secondCoordinate
		End Sub

		Public Property RowIndex() As Integer
			Get
				Return m_RowIndex
			End Get
			Set(value As Integer)
				m_RowIndex = value
			End Set
		End Property

		Public Property FirstCoord() As Integer
			Get
				Return m_FirstCoord
			End Get
			Set(value As Integer)
				m_FirstCoord = value
			End Set
		End Property

		Public Property SecondCoord() As Integer
			Get
				Return m_SecondCoord
			End Get
			Set(value As Integer)
				m_SecondCoord = value
			End Set
		End Property
	End Class

	''' <summary>
	''' Encapsulates Row related arguments for events
	''' </summary>
	Public Class RowClickEventArgs
		Inherits EventArgs

		Private _row As TimePlannerRow
		Private _button As MouseButtons
		''' <summary>
		''' Create RowClickEventArgs
		''' </summary>
		Public Sub New(ByVal row As TimePlannerRow, ByVal button As MouseButtons)
			_row = row
			_button = button
		End Sub

		''' <summary>
		'''  The row to which the event is related
		''' </summary>
		Public ReadOnly Property Row() As TimePlannerRow
			Get
				Return _row
			End Get
		End Property

		''' <summary>
		''' Represents the mouse button that was clicked
		''' </summary>
		Public ReadOnly Property MouseButton() As MouseButtons
			Get
				Return _button
			End Get
		End Property
	End Class
#End Region
End Namespace
