Imports Base
Imports Base.Extensions
Imports Dalvifen
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Public Class GridPrinter

    Public Property HeaderBackgroundColor As Color
        Get
            Return prv_HeaderBackgroundColor
        End Get
        Set(value As Color)
            prv_HeaderBackgroundColor = value
        End Set
    End Property

    ''' <summary>
    ''' Multiplies column lefts and widths only when drawing in PrintGrid. Size and the measured
    ''' lists stay unscaled.
    ''' </summary>
    Public Property WidthScaleFactor As Single
        Get
            Return prv_WidthScaleFactor
        End Get
        Set(value As Single)
            prv_WidthScaleFactor = value
        End Set
    End Property

    ''' <summary>
    ''' Datagridview der gedruckt werden soll
    ''' </summary>
    ''' <value>Datagridview der gedruckt werden soll</value>
    ''' <returns>Datagridview das zu drucken ist</returns>
    ''' <remarks></remarks>
    Public Property Datagrid As DataGridView
        Set(value As DataGridView)
            prv_Datagrid = value
            IsCalced = False
        End Set
        Get
            Return prv_Datagrid
        End Get
    End Property

    ''' <summary>
    ''' Abstand zwischen Text und Gitterlinie
    ''' </summary>
    ''' <value>Abstand, wenn 0, stoßen Bordervonden aneinander</value>
    ''' <returns></returns>
    ''' <remarks>Default wert = 4,4</remarks>
    Public Property CellPadding As Size
        Set(value As Size)
            prv_CellPadding = value
            IsCalced = False
        End Set
        Get
            Return prv_CellPadding
        End Get
    End Property
    ''' <summary>
    ''' Standardschriftart für die Tabelle !
    ''' </summary>
    ''' <remarks></remarks>
    Private DefaultFont As Font = New Font("Verdana", 8)

    ''' <summary>
    ''' Schriftart der Linien
    ''' </summary>
    ''' <value>Schriftart</value>
    ''' <returns>Schriftart, wenn keine gesetzt worden ist, default</returns>
    ''' <remarks></remarks>
    Public Property Font As Font
        Set(value As Font)
            prv_Font = value
            IsCalced = False
        End Set
        Get
            If prv_Font IsNot Nothing Then
                Return prv_Font
            Else
                ' Fallback order: the explicitly set font, then the grid's font, then Verdana
                ' 8.
                If Datagrid IsNot Nothing AndAlso Datagrid.Font IsNot Nothing Then
                    Return Datagrid.Font
                Else
                    Return DefaultFont
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Setzt oder liest die Font für die angegebene Spalte
    ''' </summary>
    ''' <param name="ColumnIndex">Spaltenindex, indem die Font eingesetzt wird</param>
    ''' <value>Font für die Spalte, wenn Nothing wird die Spaltenfont entfernt</value>
    ''' <returns>Spaltenfont oder globale Font wenn für diese Spalte keine Font gesetzt ist</returns>
    ''' <remarks>Kann durch die Löschung negativ Beinflusst werden, dann wird die neue Font neu berechnet</remarks>
    Default Public Property ColumnFont(ColumnIndex As Integer) As Font
        Set(value As Font)
            ' Removing needs no range check, because Dictionary.Remove ignores a missing key.
            ' Recalculation happens only once a Graphics has been stored by an earlier
            ' CalcGrid.
            If value Is Nothing Then
                prv_ColumnFont.Remove(ColumnIndex)
                If Graphics IsNot Nothing Then CalcGrid()
            ElseIf ColumnIndex >= 0 AndAlso ColumnIndex < Datagrid.ColumnCount Then
                ' Setting a font requires Datagrid to be set, since its ColumnCount bounds the
                ' index.
                prv_ColumnFont(ColumnIndex) = value
                If Graphics IsNot Nothing Then CalcGrid()
            Else
                Throw New IndexOutOfRangeException("ColumnFont-property can not be set. (Index:" & ColumnIndex.ToString & ")")
            End If
        End Set
        Get
            Dim Value As Font = Nothing
            If prv_ColumnFont.TryGetValue(ColumnIndex, Value) Then
                Return Value
            Else
                Return Font
            End If
        End Get
    End Property

    ''' <summary>
    ''' Ofsets für die Gittertabelle in mm
    ''' </summary>
    ''' <value>Ofset in mm</value>
    ''' <returns>Ofset in mm</returns>
    ''' <remarks>Bezieht sich immer auf die Oberen Ecke der Gittertabelle</remarks>
    Public Property GridOffSet As PointF
        Get
            Return prv_GridOffSet
        End Get
        Set(value As PointF)
            prv_GridOffSet = value
        End Set
    End Property
    ''' <summary>
    ''' Gibt die Größe des Gitters in mm wieder
    ''' </summary>
    ''' <value>Größe der Tabelle</value>
    ''' <returns>Größe der Tabelle</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Size As Size
        Get
            ' In the units of the Graphics used by CalcGrid, without WidthScaleFactor applied.
            Return prv_Size
        End Get
    End Property

    Public ReadOnly Property ColLefts As List(Of Integer)
        Get
            Return prv_ColLefts
        End Get
    End Property

    Public ReadOnly Property ColWidths As List(Of Integer)
        Get
            Return prv_ColWidths
        End Get
    End Property

    Public ReadOnly Property RowTops As List(Of Integer)
        Get
            Return prv_RowTops
        End Get
    End Property

    Public ReadOnly Property RowHeights As List(Of Integer)
        Get
            Return prv_RowHeights
        End Get
    End Property

    Public ReadOnly Property LastPrintedRow As Integer
        Get
            Return prv_LastPrintedRow
        End Get
    End Property

    Public ReadOnly Property PrintFinished As Boolean
        Get
            Return prv_PrintFinished
        End Get
    End Property

#Region "Variables"

    Dim prv_HeaderBackgroundColor As Color = Color.LightBlue
    Dim prv_WidthScaleFactor As Single = 1.0F
    Dim prv_Datagrid As DataGridView
    Dim prv_CellPadding As Size = New Size(4, 4)
    Dim prv_Font As Font
    Dim prv_ColumnFont As Dictionary(Of Integer, Font) = New Dictionary(Of Integer, Font)
    Dim prv_GridOffSet As PointF
    Dim prv_Size As Size
    Dim prv_ColLefts As List(Of Integer)
    Dim prv_ColWidths As List(Of Integer)
    Dim prv_RowTops As List(Of Integer)
    Dim prv_RowHeights As List(Of Integer)
    Dim prv_LastPrintedRow As Integer
    Dim prv_PrintFinished As Boolean
    ''' <summary>
    ''' Cleared by changing Datagrid, CellPadding or Font, and set by CalcGrid or the Set
    ''' methods.
    ''' </summary>
    Dim IsCalced As Boolean = False ' Fügt Signatur hinzu das die Tabelle schon berechnet worden ist

    ''' <summary>
    ''' Interne Variable, wird als Marker genutzt
    ''' </summary>
    ''' <remarks>Wird auf Nothing gesetzt wenn oben gesetzte Parameter nicht mehr richtig sind</remarks>
    Dim Graphics As Graphics = Nothing

#End Region

    ''' <summary>
    ''' Einfachster, Undefinierter Konstruktor, rechnen muss Selber ausgelöst werden , genau wie der Drucker !
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Only this constructor sets HeaderFontCenter. The others leave it Nothing, so
        ' PrintHeader then falls back to a bold copy of its font.
        HeaderFontCenter = New Font(DefaultFont, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Lazy Konstruktur ! Es wird rgendwie gerechnet, was nicht nur ein Nachteil ist !
    ''' </summary>
    ''' <param name="dgv">Datagridview was gedruckt werden soll</param>
    ''' <param name="PrinterGraphics">Unbedingt angeben, sonst wird was undefinierbares angenommen</param>
    ''' <remarks>Grund für ggT : Das Rechnen wird als Kommando benötigt, denn nur dann kann die Schriftgröße auf die Spaltenbreite zugeschnitten werden !</remarks>
    Public Sub New(ByVal dgv As DataGridView, ByVal PrinterGraphics As Graphics)
        Datagrid = dgv
        CalcGrid(PrinterGraphics)
    End Sub

    ''' <summary>
    ''' Lazy Konstruktur ! Es wird rgendwie gerechnet, was nicht nur ein Nachteil ist !
    ''' </summary>
    ''' <param name="dgv">Datagridview was gedruckt werden soll</param>
    ''' <param name="PrinterGraphics">Unbedingt angeben, sonst wird was undefinierbares angenommen</param>
    ''' <param name="f">Die Gedruckten Linien haben diese Schriftart</param>
    ''' <remarks>Grund für ggT : Das Rechnen wird als Kommando benötigt, denn nur dann kann die Schriftgröße auf die Spaltenbreite zugeschnitten werden !</remarks>
    Public Sub New(ByVal dgv As DataGridView, ByVal PrinterGraphics As Graphics, ByVal f As Font)
        Datagrid = dgv
        Font = f
        CalcGrid(PrinterGraphics)
    End Sub

    ''' <summary>
    ''' Lazy Konstruktur ! Es wird rgendwie gerechnet, was nicht nur ein Nachteil ist !
    ''' </summary>
    ''' <param name="dgv">Datagridview was gedruckt werden soll</param>
    ''' <param name="PrinterGraphics">Unbedingt angeben, sonst wird was undefinierbares angenommen</param>
    ''' <param name="f">Die Gedruckten Linien haben diese Schriftart</param>
    ''' <param name="OffSet">Die Gedruckten Linien werden um OffSet verschoben</param>
    ''' <remarks>Grund für ggT : Das Rechnen wird als Kommando benötigt, denn nur dann kann die Schriftgröße auf die Spaltenbreite zugeschnitten werden !</remarks>
    Public Sub New(ByVal dgv As DataGridView, ByVal PrinterGraphics As Graphics, ByVal f As Font, ByVal OffSet As Point)
        Datagrid = dgv
        Font = f
        GridOffSet = OffSet
        CalcGrid(PrinterGraphics)
    End Sub

    ''' <summary>
    ''' Neu rechnen der Größen Verhältnisse
    ''' </summary>
    ''' <param name="dgv">Datagridview was gedruckt werden soll</param>
    ''' <param name="PrinterGraphics">Unbedingt angeben, sonst wird was undefinierbares angenommen</param>
    ''' <remarks>Grund für ggT : Das Rechnen wird als Kommando benötigt, denn nur dann kann die Schriftgröße auf die Spaltenbreite zugeschnitten werden !</remarks>
    Public Sub CalcGrid(ByVal dgv As DataGridView, ByVal PrinterGraphics As Graphics)
        Datagrid = dgv
        CalcGrid(PrinterGraphics)
    End Sub

    ''' <summary>
    ''' Neu rechnen der Größen Verhältnisse
    ''' </summary>
    ''' <param name="dgv">Datagridview was gedruckt werden soll</param>
    ''' <param name="PrinterGraphics">Unbedingt angeben, sonst wird was undefinierbares angenommen</param>
    ''' <param name="f">Die Gedruckten Linien haben diese Schriftart</param>
    ''' <remarks>Grund für ggT : Das Rechnen wird als Kommando benötigt, denn nur dann kann die Schriftgröße auf die Spaltenbreite zugeschnitten werden !</remarks>
    Public Sub CalcGrid(ByVal dgv As DataGridView, ByVal PrinterGraphics As Graphics, ByVal f As Font)
        Datagrid = dgv
        Font = f
        CalcGrid(PrinterGraphics)
    End Sub

    ''' <summary>
    ''' Neu rechnen der Größen Verhältnisse
    ''' </summary>
    ''' <param name="dgv">Datagridview was gedruckt werden soll</param>
    ''' <param name="PrinterGraphics">Unbedingt angeben, sonst wird was undefinierbares angenommen</param>
    ''' <param name="f">Die Gedruckten Linien haben diese Schriftart</param>
    ''' <param name="OffSet">Die Gedruckten Linien werden um OffSet verschoben</param>
    ''' <remarks>Grund für ggT : Das Rechnen wird als Kommando benötigt, denn nur dann kann die Schriftgröße auf die Spaltenbreite zugeschnitten werden !</remarks>
    Public Sub CalcGrid(ByVal dgv As DataGridView, ByVal PrinterGraphics As Graphics, ByVal f As Font, ByVal OffSet As Point)
        Datagrid = dgv
        Font = f
        GridOffSet = OffSet
        CalcGrid(PrinterGraphics)
    End Sub

    ''' <summary>
    ''' Lazy Parameterlose berechnung Alles anssämtliche steht in Metrischen Größen NICHT in Trips ! Alles muss neu Berechnet werden, wenn Änderungen
    ''' am Datagridview vorgenommen werden, dazu gehören Schriftarten änderungen im DGV und Zeichenlängen änderungen.
    ''' </summary>
    ''' <remarks>Graphics Muss vorher Gesetzt worden sein, sonst kommt es zu einem Fehler</remarks>
    Public Sub CalcGrid()
        ' The stored Graphics is the one from the last CalcGrid call and may belong to an
        ' earlier page's PrintPageEventArgs.
        If Graphics Is Nothing Then Throw New NullReferenceException("GridPrinter: Graphics-Object Is Nothing.")

        CalcGrid(Graphics)
    End Sub

    ''' <summary>
    ''' Lazy Parameterlose berechnung Alles anssämtliche steht in Metrischen Größen NICHT in Trips ! Alles muss neu Berechnet werden, wenn Änderungen
    ''' am Datagridview vorgenommen werden, dazu gehören Schriftarten änderungen im DGV und Zeichenlängen änderungen.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CalcGrid(ByVal printerGraphics As Graphics)

        ' Speichert das Printer-Graphic Object
        Graphics = printerGraphics

        ' Datagridview muss gesetzt sein
        If Datagrid Is Nothing Then Throw New NullReferenceException("Datagridview is not set. (Class: GridPrinter)")


        If ColWidths Is Nothing Then
            prv_ColWidths = New List(Of Integer)
        Else
            ColWidths().Clear()
        End If
        If ColLefts Is Nothing Then
            prv_ColLefts = New List(Of Integer)
        Else
            ColLefts().Clear()
        End If
        If RowTops Is Nothing Then
            prv_RowTops = New List(Of Integer)
        Else
            RowTops().Clear()
        End If
        If RowHeights Is Nothing Then
            prv_RowHeights = New List(Of Integer)
        Else
            RowHeights().Clear()
        End If
        Dim CurrentX As Integer
        Dim CurrentY As Integer
        ' RowHeights gets RowCount + 1 entries: index 0 is the header row and index r + 1
        ' holds data row r. Every lookup into it below and in PrintGrid relies on this offset
        ' of one.
        For i = 0 To (Datagrid.RowCount)
            RowHeights.Add(0)
        Next
        CurrentX = 0 ' X Coord 
        ' Every column, visible or not, adds exactly one entry to ColWidths and ColLefts, so
        ' the list index equals the column Index. Hidden columns get width 0 at the running X,
        ' which leaves the lefts of later columns unchanged.
        For Each c As DataGridViewColumn In Datagrid.Columns 'Geht alle Spalten durch
            ' Erstellt die Linkenspalte Druck-Array
            If Not c.Visible Then
                ColWidths.Add(0)
                ColLefts.Add(CurrentX)
            Else
                ' The padding is added once to the whole measured size, not per side. Example:
                ' text 36.2 x 12.6 with padding 4,4 gives 40.2 x 16.6, which CInt rounds to 40
                ' x 17. Units are those of the Graphics passed in.
                Dim W As SizeF = Measure(printerGraphics, c.HeaderText, ColumnFont(c.Index)) + CType(Me.CellPadding, SizeF) 'Misst die größe 
                Dim CurrentColumnWidth As Integer = CInt(W.Width)
                RowHeights(0) = Math.Max(RowHeights(0), CInt(W.Height))
                For Each r As DataGridViewRow In Datagrid.Rows
                    Dim cellData As String = (r.Cells(c.Index)).FormattedValue.ToString
                    Dim s1 As SizeF = printerGraphics.MeasureString(cellData, ColumnFont(c.Index))

                    ' This Ja/Nein rewrite and the removal of a midnight time must stay
                    ' identical to the one in PrintGrid, otherwise the measured width no
                    ' longer matches the printed text.
                    If TypeOf (r.Cells(c.Index)) Is DataGridViewCheckBoxCell Then
                        If cellData = "True" Then
                            cellData = "Ja"
                        Else
                            cellData = "Nein"
                        End If
                    ElseIf IsDate(cellData) Then
                        cellData = Replace(cellData, "00:00:00", "").Trim
                    End If

                    Dim s As SizeF = Measure(printerGraphics, cellData, ColumnFont(c.Index)) + CType(Me.CellPadding, SizeF)
                    CurrentColumnWidth = Math.Max(CurrentColumnWidth, CInt(s.Width))
                    RowHeights(r.Index + 1) = Math.Max(RowHeights(r.Index + 1), CInt(s.Height))
                Next
                ColLefts.Add(CurrentX)
                ColWidths.Add(CurrentColumnWidth)
                CurrentX = CurrentX + CurrentColumnWidth
            End If
        Next
        CurrentY = 0
        RowTops.Add(0)
        ' RowTops(0) is 0 and RowTops(k) is the sum of RowHeights(0) to RowHeights(k - 1).
        ' Example: heights 20, 15, 15 give tops 0, 20, 35 and a total height of 35 + 15 = 50.
        For dg = 0 To (Datagrid.RowCount - 1)
            CurrentY = CurrentY + RowHeights(dg)
            RowTops.Add(CurrentY)
        Next
        ' With no columns the lists are empty and Last would throw, so the size is set to zero
        ' instead. The width also holds when the last column is hidden, because its left is
        ' the full running X.
        If Datagrid.ColumnCount > 0 Then
            prv_Size = New Drawing.Size(CInt(ColLefts.Last + ColWidths.Last), CInt(RowTops.Last + RowHeights.Last))
        Else
            prv_Size = New Drawing.Size(0, 0)
        End If
        ' Any recalculation restarts printing from the first row.
        prv_LastPrintedRow = 0
        prv_PrintFinished = False
        IsCalced = True
    End Sub

    ''' <summary>
    ''' Keeps the measured sizes and restarts printing at the first data row, for example for a
    ''' second print run.
    ''' </summary>
    Public Sub ResetPrint()
        prv_LastPrintedRow = 0
        prv_PrintFinished = False
    End Sub

    ''' <summary>
    ''' Druckt die Tabelle herunter. 
    ''' </summary>
    ''' <param name="CurrentPos"></param>
    ''' <param name="PrintArea">Fläche in die gedruckt werden kann</param>
    ''' <param name="e">Fehler Erkennung</param>
    ''' <remarks></remarks>
    Sub PrintGrid(ByRef CurrentPos As PointF, ByVal PrintArea As RectangleF, ByRef e As PrintPageEventArgs)
        Dim CurTop As Integer
        If PrintFinished Then
            'Kein Nachdruck erlaubt
            Return
        End If

        ' Changing Datagrid, Font or CellPadding clears IsCalced, so the grid is measured
        ' again here with this page's Graphics.
        If Not IsCalced Then CalcGrid(e.Graphics)

        ' GridOffSet follows the position where the table starts on the current page.
        GridOffSet = CurrentPos


        ' Before anything is drawn, the header plus the first data row must fit below
        ' CurrentPos. RowHeights(1) is checked on every page, not the height of the row
        ' printed next. If they do not fit, the page is left empty with HasMorePages set and
        ' LastPrintedRow unchanged.
        CurTop = CInt(CurrentPos.Y)
        If RowTops.Count > 0 Then
            CurTop += RowTops.First  ' Geht die Position der Geden Linie, die Linie oben, die Header hat, durch ..
        End If

        If RowTops.Count > 0 Then
            CurTop += RowHeights.First  ' Geht die Position der Geden Linie, die Linie oben, die Header hat, durch ..
        End If

        If RowTops.Count > 1 Then
            CurTop += RowHeights(1)  ' Geht die Position der Geden Linie, die Linie oben, die Header hat, durch ..
        End If

        If PrintArea.Bottom < CurTop Then
            e.HasMorePages = True
            prv_PrintFinished = False
            Return
        End If

        'Zuerst die überschriften 
        For Each c As DataGridViewColumn In Datagrid.Columns
            If Not c.Visible Then Continue For

            ' Lefts are floored and widths rounded up after scaling, so neighbouring cells
            ' overlap by at most one unit rather than leave a gap. Example: left 33 and width
            ' 21 with factor 1.5 give left 49 and width 32.
            Dim r As New Rectangle(CInt(CurrentPos.X + Math.Floor(ColLefts(c.Index) * WidthScaleFactor)), CInt(CurrentPos.Y + RowTops.First), CInt(Math.Ceiling(ColWidths(c.Index) * WidthScaleFactor)), RowHeights.First)

            ' The column header is repeated on every page, because each call of PrintGrid
            ' starts with it.
            e.Graphics.FillRectangle(New SolidBrush(HeaderBackgroundColor), r)

            Using Pen As New Pen(Datagrid.GridColor)
                e.Graphics.DrawRectangle(Pen, r) ' Die Zellenverbindungslinien der Kopfzeile drucken
            End Using
            Dim sf As StringFormat = c.HeaderCell.InheritedStyle.Alignment.ToStringFormat
            DrawText(e.Graphics, c.HeaderText, Font, Brushes.Black, r, sf)   ' Kopfzelle drucken
        Next
        CurrentPos.Y = CurrentPos.Y + RowHeights(0)
        ' PrintFinished is set to True in advance and only set back to False when a row does
        ' not fit. Once all rows are printed, further calls return at once until ResetPrint or
        ' CalcGrid is called.
        prv_PrintFinished = True

        ' LastPrintedRow holds the index of the next row to print, so the following page
        ' resumes exactly at the row that did not fit.
        While Not (LastPrintedRow > Datagrid.RowCount - 1)

            Dim r As DataGridViewRow = Datagrid.Rows(LastPrintedRow)

            For Each v As DataGridViewCell In r.Cells

                If Not v.Visible Then
                    Continue For
                End If


                Dim Rec As New Rectangle(CInt(CurrentPos.X + Math.Floor(ColLefts(v.ColumnIndex) * WidthScaleFactor)), CInt(CurrentPos.Y), CInt(Math.Ceiling(ColWidths(v.ColumnIndex) * WidthScaleFactor)), RowHeights(v.RowIndex + 1))

                ' All cells of a row share Y and height, so the first visible cell decides. A
                ' row that does not fit is left out whole and never split across pages.
                If PrintArea.Bottom < Rec.Bottom Then   ' Liegt die unterkannte im Druckbereich ?
                    e.HasMorePages = True ' Nein ?
                    prv_PrintFinished = False
                    Return ' Dann kan sie gedruckt werden, die Position der letzten Gedruckten Zelle oder Zelle zuvor muss gespeichert werden, 
                End If
                e.Graphics.FillRectangle(New SolidBrush(v.InheritedStyle.BackColor), Rec)

                ' Draw the cell contour.
                Using Pen As New Pen(Datagrid.GridColor)
                    e.Graphics.DrawRectangle(Pen, Rec)
                End Using
                ' A DBNull cell still gets its background and outline; only the text is
                ' skipped.
                If Not IsDBNull(v.Value) Then


                    ' Draw the cell content.
                    Dim sf As StringFormat = v.InheritedStyle.Alignment.ToStringFormat
                    'DrawString erstellt Textfelder die Ebenbürtig sind, mit den Muster DataGridViewTextBoxCell, wie es scheint wird nur die Form 
                    'angegubgen diese aber optimal Ausgenutzt, das heisst zb, das das Bezugsrectanle mit der Spaltengröße mindestens Korespondieren muss !


                    Dim s As String = v.FormattedValue.ToString
                    If TypeOf (v) Is DataGridViewCheckBoxCell Then
                        If s = "True" Then
                            s = "Ja"
                        Else
                            s = "Nein"
                        End If
                    ElseIf IsDate(s) Then
                        s = Replace(s, "00:00:00", "").Trim
                    End If
                    DrawText(e.Graphics, s, ColumnFont(v.ColumnIndex), New SolidBrush(v.InheritedStyle.ForeColor), Rec, sf)
                End If


            Next
            ' Row LastPrintedRow uses entry LastPrintedRow + 1 because of the header offset.
            ' CurrentPos is ByRef, so the caller gets back the Y below the last printed row.
            CurrentPos.Y = CurrentPos.Y + RowHeights(LastPrintedRow + 1)
            prv_LastPrintedRow += 1
        End While
    End Sub

    ''' <summary>
    ''' Points per page unit for texts and pictures: 0.72 on Mono's printer graphics, else 1. Mono
    ''' prints on a PostScript page that places texts and pictures in points whatever the page
    ''' unit, while lines follow the page unit (1/100 inch); that page has no bounds, so its visible
    ''' clip is empty. Where any other graphics has an empty clip, nothing shows anyway.
    ''' </summary>
    Public Shared Function TextScale(g As Graphics) As Single
        Return If(g.PageUnit = GraphicsUnit.Display AndAlso g.IsVisibleClipEmpty, 0.72F, 1.0F)
    End Function

    ''' <summary>MeasureString in page units (see <see cref="TextScale"/>).</summary>
    Friend Shared Function Measure(g As Graphics, s As String, f As Font) As SizeF
        Dim k As Single = TextScale(g)
        Dim m As SizeF = g.MeasureString(s, f)
        Return New SizeF(m.Width / k, m.Height / k)
    End Function

    ''' <summary>DrawString into r; on Mono's printer graphics in points, so that the layout rectangle and the text meet.</summary>
    Friend Shared Sub DrawText(g As Graphics, s As String, f As Font, b As Brush, r As RectangleF, sf As StringFormat)
        Dim k As Single = TextScale(g)
        If k <> 1 Then g.PageUnit = GraphicsUnit.Point
        g.DrawString(s, f, b, New RectangleF(r.X * k, r.Y * k, r.Width * k, r.Height * k), sf)
        If k <> 1 Then g.PageUnit = GraphicsUnit.Display
    End Sub

    ''' <summary>
    ''' Die Breite der Spalten kann frei gesetzt werden, als felder, wenn der Index der Listenelemente die Spalten repräsentieren
    ''' Die werte müssen die Größen in Milimeter (Print-Größe) repräsentieren.
    ''' Es sollten alle Spalten angegeben habe, den sonst vorhandene Spalten werden nicht animiert, sie Starten dan mit Coord 0 würden aber 
    ''' Andere Spalten überschneiden, das kann nicht gewollt sein !
    ''' </summary>
    ''' <param name="columnWidths">Definition der Größen in Milimeter !</param>
    ''' <remarks></remarks>
    Sub SetColWidths(ByVal columnWidths As List(Of Integer))

        ' The caller's list is stored by reference, not copied, so a later CalcGrid clears and
        ' refills this same instance. Setting IsCalced to True keeps PrintGrid from measuring
        ' again and overwriting the values.
        prv_ColWidths = columnWidths
        IsCalced = True

    End Sub

    ''' <summary>
    ''' Die Linke seite der Spalten kann angegeben werden, sie müssen Physikalisch (Druck), amessen sein, die einheit ist Milimeter.
    ''' Als Indexierte Feldliste, wobei der Index die Spalte angibt, es sollen nur möglichst alle spalten belegt sein, weil sonst 
    ''' fehler im Druck auftreten werden.
    ''' </summary>
    ''' <param name="columnLefts">Linke Koordinaten der Spalten</param>
    ''' <remarks>Dieser eintrag Überschreibt den alten, es sollte immer dieser eintrag nach Spaltenbreitendefinition eingegeben werden.</remarks>
    Sub SetColLefts(ByVal columnLefts As List(Of Integer))

        ' As with SetColWidths, the list is stored by reference, and PrintGrid reads it by
        ' column Index.
        prv_ColLefts = columnLefts
        IsCalced = True

    End Sub

    ''' <summary>
    ''' Die Höhen der jeweiligen Zeilen lassen sich definieren. Dabei muss es als Indexierte Feldliste erfolgen, der Index muss die Reihenfolge : Kopfzeile, 
    ''' 1. Zeile seit Beginn der Tabelle usw. darstellen, die Werte müssen in Milimeter amgegeben sein.
    ''' Es ist nicht erforderlich das alle reihen angegeben werden, andere werden bei bedarf auf die eckdaten 0 bezogen errechnet ! das kann dazu führen das 
    ''' die Tabelle wohl oder über falsch gedrückt wird.
    ''' </summary>
    ''' <param name="rowHeights">Zeilenhöhen der jeweiligen Zeile ! Indiziert</param>
    ''' <remarks></remarks>
    Sub SetRowHeights(ByVal rowHeights As List(Of Integer))

        ' Index 0 is the header row and index r + 1 is data row r. RowTops is not recomputed
        ' here; PrintGrid only uses its first entry and its count.
        prv_RowHeights = rowHeights
        IsCalced = True

    End Sub


    Sub AutoScaleToPage(ByRef PrintArea As RectangleF, ByRef CurrentPos As PointF, ByRef e As PrintPageEventArgs, ByVal ScaleWidth As AutoScale, ByVal ScaleHeight As AutoScale)

        AutoScaleToPage(PrintArea, CurrentPos, e, ScaleWidth, ScaleHeight, Me.Size.Width, Size.Height)

    End Sub

    ''' <summary>
    ''' Errechnet den Möglichen Optimalen Vergrößerungsfaktor
    ''' </summary>
    ''' <param name="PrintArea"></param>
    ''' <param name="CurrentPos"></param>
    ''' <param name="e"></param>
    ''' <param name="ScaleWidth"></param>
    ''' <param name="ScaleHeight"></param>
    ''' <remarks></remarks>
    Sub AutoScaleToPage(ByRef PrintArea As RectangleF, ByRef CurrentPos As PointF, ByRef e As PrintPageEventArgs, ByVal ScaleWidth As AutoScale, ByVal ScaleHeight As AutoScale, ByVal iMaxWidth As Integer, ByVal iMaxHeight As Integer)

        'ScaleWidth/ScaleHeight -> Mögliche Positive und Negative Größenanpassung :
        '                                  AutoScale.Shrink -> Verkleinerung des Formulars zum fitt in die Seite
        '                                  AutoScale.Grow -> Verlängern des Formulars zum fitt in die Seite
        '                                  AutoScale.ShrinkOrGrow -> Verkleinern oder vergrößern, je nach bedarf

        Dim FaktorWidth As Single
        Dim FaktorHeight As Single
        Dim TotalFaktor As Single
        ' Ratio of available to needed width. Example: area 700 and table 1000 give 0.7, which
        ' is kept only if Shrink is set and otherwise becomes 1. A table width of 0 makes the
        ' ratio infinite, which is clamped to 1 unless growing is allowed.
        FaktorWidth = CSng(PrintArea.Width / iMaxWidth)
        If FaktorWidth < 1 Then
            If Not ScaleWidth.HasFlag(AutoScale.Shrink) Then
                FaktorWidth = 1 ' Shrink ist nicht erlaubt
            End If
        End If
        If FaktorWidth > 1 Then
            ' For the width, Strech also allows a factor above 1.
            If Not ScaleWidth.HasFlag(AutoScale.Grow) AndAlso Not ScaleWidth.HasFlag(AutoScale.Strech) Then
                FaktorWidth = 1
            End If
        End If
        FaktorHeight = CSng(PrintArea.Height / iMaxHeight) 'Ermitteln wieviel des oberen druckbaren, bleibt, als vergrößerungs faktor besteht

        ' Strech is rejected for the height even when combined with other flags, and only
        ' after the height ratio has been computed.
        If ScaleHeight.HasFlag(AutoScale.Strech) Then
            Throw New Exception("This ENUM is not allowed for Height!")
        End If

        If FaktorHeight < 1 Then
            If Not ScaleHeight.HasFlag(AutoScale.Shrink) Then
                FaktorHeight = 1 ' Nicht verkleinern wegen Fehleranfälligkeit
            End If

        End If
        If FaktorHeight > 1 Then
            If Not ScaleHeight.HasFlag(AutoScale.Grow) Then
                FaktorHeight = 1
            End If

        End If

        ' The smaller factor wins, so the table keeps its proportions and fits both ways. If
        ' the width allows Strech and the result is exactly 1, no transform is applied and
        ' only the columns are widened through WidthScaleFactor. Example: area 800, table 500,
        ' height not allowed to grow gives min(1.6, 1) = 1 and WidthScaleFactor 1.6. This
        ' method never resets that factor to 1.
        TotalFaktor = Math.Min(FaktorWidth, FaktorHeight)
        'Hier wird nun entweder FaktorHeight oder FaktorWidth den Lowest Value als vergrößerungsfaktor zurückgegeben !

        If ScaleWidth.HasFlag(AutoScale.Strech) AndAlso TotalFaktor = 1 Then 'Wird nur ausgelöst wenn ScaleHeight zu hoch ist, 
            'also das Resultat von TotalFaktor zuviel ist, aber die Breite schon Strechend gemacht wurde !
            WidthScaleFactor = FaktorWidth
        Else
            If TotalFaktor <> 1 Then ' Also Scale, Nur wenn er größer oder kleiner als 1 ist, dan ändern
                ' ScaleTransform multiplies the current transform, so a second call on the
                ' same page scales twice.
                e.Graphics.ScaleTransform(TotalFaktor, TotalFaktor)

                'Aktuelle Position venn Proportional berechnen ..
                CurrentPos = New Point(CInt(CurrentPos.X / TotalFaktor), CInt(CurrentPos.Y / TotalFaktor))
                ' Position and area are divided by the factor, so that after the transform
                ' they map to the same place on paper. Example: factor 0.5 turns position
                ' 100,200 into 200,400. The new area starts at CurrentPos, not at the old
                ' area's corner, and ends at the old area's bottom; the position is rounded
                ' to whole units.
                PrintArea = New RectangleF(CurrentPos.X, CurrentPos.Y, PrintArea.Width / TotalFaktor, PrintArea.Bottom / TotalFaktor - CurrentPos.Y)
            End If
        End If
    End Sub

    Public HeaderTextLeft As String = "Dalvifen Network" & Environment.NewLine & "ApoTimer"
    Public HeaderFontLeft As Font = Nothing
    Public HeaderTextCenter As String = String.Empty
    Public Property HeaderFontCenter As Font = Nothing
    Public HeaderTextRight As String = String.Empty
    Public HeaderFontRight As Font = Nothing
    Public FooterTextLeft As String = String.Empty
    Public FooterFontLeft As Font = Nothing
    Public ReadOnly FooterTextCenter As String = Environment.NewLine & "Seite {0}"
    Public FooterFontCenter As Font = Nothing
    Public FooterTimeStamp As Boolean = True

    ''' <summary>
    ''' Welcher Text soll rechts in Standartmäßiger Angaben gedruckt werden -> Firma/Datum und Uhrzeit
    ''' </summary>
    ''' <returns>Text der für das Druck</returns>
    ''' <remarks>Kann beeinflusst werden mit der Property <see cref="FooterTimeStamp"/> und <see cref="FooterTextRight"/></remarks>
    Public Function FooterTextRight() As String
        ' The text is built anew on each call, so the printed time is the time of the call.
        ' With FooterTimeStamp False, only the company name remains.
        Dim t As String = CurrentUser.CompanyName
        If FooterTimeStamp Then
            t &= Environment.NewLine & "Gedruckt " & Now.ToShortDateString & " " & Now.ToShortTimeString
        End If
        Return t
    End Function

    Public FooterFontRight As Font = Nothing

    ''' <summary>
    ''' Druckt Kopf und Fußdaten aus, mit Bezug auf <see cref="HeaderTextLeft"/>, <see cref="HeaderTextCenter"/> und <see cref="HeaderTextRight"/> 
    ''' und <see cref="FooterTextLeft"/>, <see cref="FooterTextCenter"/> und <see cref="FooterTextRight"/> aus.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <param name="CurrentPos"></param>
    ''' <remarks>Die Eigentliche Tabelle muss vorher in die Kordinaten übersetzt werden</remarks>
    Public Sub PrintHeaderAndFooter(ByRef PrintArea As RectangleF, ByRef CurrentPos As PointF, ByRef e As PrintPageEventArgs)
        PrintHeaderAndFooter(PrintArea, CurrentPos, e, 0, Font)
    End Sub
    Public Sub PrintHeaderAndFooter(ByRef PrintArea As RectangleF, ByRef CurrentPos As PointF, ByRef e As PrintPageEventArgs, ByVal f As Font)
        PrintHeaderAndFooter(PrintArea, CurrentPos, e, 0, f)
    End Sub
    Public Sub PrintHeaderAndFooter(ByRef PrintArea As RectangleF, ByRef CurrentPos As PointF, ByRef e As PrintPageEventArgs, ByVal PageNumber As Integer)
        PrintHeaderAndFooter(PrintArea, CurrentPos, e, PageNumber, Font)
    End Sub
    Public Sub PrintHeaderAndFooter(ByRef PrintArea As RectangleF, ByRef CurrentPos As PointF, ByRef e As PrintPageEventArgs, ByVal PageNumber As Integer, ByVal f As Font)
        PrintHeader(PrintArea, CurrentPos, e, f)
        PrintFooter(PrintArea, CurrentPos, e, PageNumber, f)
    End Sub

    ''' <summary>
    ''' Fügt in die Kopfzeile der Datagrid-Tabelle ein
    ''' </summary>
    ''' <param name="e">Erforderlich</param>
    ''' <param name="PrintArea">Erforderlich</param>
    ''' <remarks></remarks>
    Public Sub PrintHeader(ByRef PrintArea As RectangleF, ByRef CurrentPos As PointF, ByRef e As PrintPageEventArgs)
        PrintHeader(PrintArea, CurrentPos, e, Font)
    End Sub
    Public Sub PrintHeader(ByRef PrintArea As RectangleF, ByRef CurrentPos As PointF, ByRef e As PrintPageEventArgs, ByVal f As Font)
        ' The header area begins three font heights above CurrentPos, so the caller must leave
        ' that much space above the table. The logo circle is two font heights square, inset
        ' by 2.
        Dim availableHeaderRect As RectangleF = New RectangleF(CurrentPos.X, CurrentPos.Y - f.Height * 3, PrintArea.Width, PrintArea.Top - f.Height * 3)
        Dim circleRectWidthHeigth As Single = f.Height * 2
        Using p As New Pen(Brushes.Black, 2.5F)
            ' The logo is drawn antialiased. Afterwards SmoothingMode is set to None, not back
            ' to its previous value.
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
            Dim circleRect = New RectangleF(availableHeaderRect.Left + 2, availableHeaderRect.Top + 2, circleRectWidthHeigth - 3, circleRectWidthHeigth - 3)
            e.Graphics.DrawEllipse(p, circleRect)
            e.Graphics.DrawLine(p, New PointF(circleRect.Left + circleRect.Width / 2, circleRect.Top), New PointF(circleRect.Left + circleRect.Width / 2, circleRect.Top + circleRect.Height / 4)) ' Draws the + in circle
            e.Graphics.DrawLine(p, New PointF(circleRect.Right, circleRect.Top + circleRect.Height / 2), New PointF(circleRect.Right - circleRect.Width / 4, circleRect.Top + circleRect.Height / 2)) ' Draws the + in circle
            e.Graphics.DrawLine(p, New PointF(circleRect.Left + circleRect.Width / 2, circleRect.Bottom), New PointF(circleRect.Left + circleRect.Width / 2, circleRect.Bottom - circleRect.Height / 4)) ' Draws the + in circle
            e.Graphics.DrawLine(p, New PointF(circleRect.Left, circleRect.Top + circleRect.Height / 2), New PointF(circleRect.Left + circleRect.Width / 4, circleRect.Top + circleRect.Height / 2)) ' Draws the + in circle

            'Das Häkchen Draußen
            e.Graphics.DrawLine(p, New PointF(CSng(circleRect.Left + circleRect.Width / 2 - 0.5), circleRect.Top + circleRect.Height / 2), New PointF(CSng(circleRect.Left + circleRect.Width * 0.65), CSng(circleRect.Top + circleRect.Height * 0.4 - 0.5)))
            e.Graphics.DrawLine(p, New PointF(CSng(circleRect.Left + circleRect.Width / 2 + 0.5), circleRect.Top + circleRect.Height / 2), New PointF(CSng(circleRect.Left + circleRect.Width * 0.2 + 0.5), CSng(circleRect.Top + circleRect.Height * 0.3)))
            e.Graphics.SmoothingMode = SmoothingMode.None
        End Using

        Dim usingFont As Font = Nothing
        Dim sf As New StringFormat
        ' The header texts are checked with Length, so set them to String.Empty, not Nothing,
        ' to suppress one.
        If HeaderTextLeft.Length > 0 Then
            sf.Alignment = StringAlignment.Near
            If HeaderFontLeft Is Nothing Then usingFont = f Else usingFont = HeaderFontLeft
            ' The left text starts to the right of the logo, at the logo width plus 3.
            DrawText(e.Graphics, HeaderTextLeft, usingFont, Brushes.Black, New RectangleF(availableHeaderRect.Left + circleRectWidthHeigth + 3, availableHeaderRect.Top, availableHeaderRect.Width, availableHeaderRect.Height), sf)
        End If

        If HeaderTextCenter.Length > 0 Then
            sf.Alignment = StringAlignment.Center
            If HeaderFontCenter Is Nothing Then usingFont = New Font(f, FontStyle.Bold) Else usingFont = HeaderFontCenter
            DrawText(e.Graphics, HeaderTextCenter, usingFont, Brushes.Black, availableHeaderRect, sf)
        End If

        If HeaderTextRight.Length > 0 Then
            sf.Alignment = StringAlignment.Far
            If HeaderFontRight Is Nothing Then usingFont = f Else usingFont = HeaderFontRight
            DrawText(e.Graphics, HeaderTextRight, usingFont, Brushes.Black, availableHeaderRect, sf)
        End If


        'Kopfzeile
        e.Graphics.DrawLine(Pens.Black, New PointF(CurrentPos.X, CSng(CurrentPos.Y - f.Height / 2)),
                            New PointF(PrintArea.Width + PrintArea.Left, CSng(CurrentPos.Y - f.Height / 2)))
    End Sub

    ''' <summary>
    ''' Fügt in die Fußzeile der Datagrid-Tabelle ein.
    ''' </summary>
    ''' <param name="e">Erforderlich</param>
    ''' <param name="PrintArea">Erforderlich</param>
    ''' <remarks></remarks>
    Public Sub PrintFooter(ByRef PrintArea As RectangleF, ByRef CurrentPos As PointF, ByRef e As PrintPageEventArgs)
        PrintFooter(PrintArea, CurrentPos, e, 0, Font)
    End Sub
    Public Sub PrintFooter(ByRef PrintArea As RectangleF, ByRef CurrentPos As PointF, ByRef e As PrintPageEventArgs, ByVal f As Font)
        PrintFooter(PrintArea, CurrentPos, e, 0, f)
    End Sub

    ''' <summary>
    ''' Druckt die Fußzeile, es muss die aktuelle Seitenzahl angegeben werden, es wird in den FooterTextCenter der Seitennummerplatzhalten ersetzt,
    ''' durch dieses hier mitgegebene Nummer
    ''' </summary>
    ''' <param name="e"></param>
    ''' <param name="PrintArea">Zugstand wird nicht mehr gedruckt</param>
    ''' <param name="PageNumber">Zahl die die aktuelle Seitenzahl angibt, ausgeschrieben wird in den FooterTextCenter eingesetzt</param>
    ''' <remarks></remarks>
    Public Sub PrintFooter(ByRef PrintArea As RectangleF, ByRef CurrentPos As PointF, ByRef e As PrintPageEventArgs, ByVal PageNumber As Integer)
        PrintFooter(PrintArea, CurrentPos, e, PageNumber, Font)
    End Sub
    Public Sub PrintFooter(ByRef PrintArea As RectangleF, ByRef CurrentPos As PointF, ByRef e As PrintPageEventArgs, ByVal PageNumber As Integer, ByVal f As Font)
        ' The footer is drawn below PrintArea: the line half a font height under its bottom
        ' and the texts one font height under it. The area must therefore end above the page
        ' margin.
        e.Graphics.DrawLine(Pens.Black, New PointF(CSng(PrintArea.Left), CSng(PrintArea.Top + PrintArea.Height + f.Height / 2)),
                            New PointF(CSng(PrintArea.Width + PrintArea.Left), CSng(PrintArea.Top + PrintArea.Height + f.Height / 2)))

        Dim Rec As New Rectangle(CInt(PrintArea.Left), CInt(PrintArea.Top + PrintArea.Height + f.Height), CInt(PrintArea.Width), CInt(PrintArea.Top + PrintArea.Height + f.Height))
        Dim Fnt As Font = Nothing

        Dim sf As New StringFormat
        If FooterTextLeft.Length > 0 Then
            sf.Alignment = StringAlignment.Near
            If FooterFontLeft Is Nothing Then Fnt = f Else Fnt = FooterFontLeft
            DrawText(e.Graphics, FooterTextLeft, Fnt, Brushes.Black, Rec, sf)
        End If

        ' Overloads without a page number pass 0, which suppresses the centre text.
        ' FooterTextCenter starts with a line break, so the page number sits on the second
        ' line, level with the time stamp on the right.
        If FooterTextCenter.Length > 0 AndAlso PageNumber > 0 Then
            sf.Alignment = StringAlignment.Center
            If FooterFontCenter Is Nothing Then Fnt = f Else Fnt = FooterFontCenter
            DrawText(e.Graphics, String.Format(FooterTextCenter, PageNumber.ToString), Fnt, Brushes.Black, Rec, sf)
        End If

        ' FooterTextRight is evaluated twice here, and each call reads the clock separately.
        If FooterTextRight().Length > 0 Then
            sf.Alignment = StringAlignment.Far
            If FooterFontRight Is Nothing Then Fnt = f Else Fnt = FooterFontRight
            DrawText(e.Graphics, FooterTextRight(), Fnt, Brushes.Black, Rec, sf)
        End If
    End Sub

    ''' <summary>
    ''' Art der Skallierung einer Bitmap oder Grafik auf die Seite beim Drucken
    ''' </summary>
    ''' <remarks></remarks>
    <Flags()> Public Enum AutoScale As Integer
        ''' <summary>
        ''' Eine Verkleinerung oder Vergrößerung der Graphik ist nicht erlaubt
        ''' </summary>
        ''' <remarks></remarks>
        None = 0
        ''' <summary>
        ''' Verkleinerung ist möglich
        ''' </summary>
        ''' <remarks></remarks>
        Shrink = 1
        ''' <summary>
        ''' Vergrößerung ist möglich
        ''' </summary>
        ''' <remarks></remarks>
        Grow = 2
        ''' <summary>
        ''' Verkleinerung oder Vergrößerung ist möglich
        ''' </summary>
        ''' <remarks></remarks>
        ShrinkOrGrow = 3
        ''' <summary>
        ''' Strecken in einer Richtung ist erlaubt
        ''' </summary>
        ''' <remarks>Nicht erlaubt für die Höhe (Height)</remarks>
        Strech = 4
        ''' <summary>
        ''' Verkleinerung oder Strechen in einer Richtung ist möglich
        ''' </summary>
        ''' <remarks></remarks>
        ShrinkOrStrech = Strech Or Shrink
    End Enum

End Class
