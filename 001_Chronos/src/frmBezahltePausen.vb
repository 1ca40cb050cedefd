' Lists, for one company and the selected calendar month, the gaps between consecutive bookings of
' each user on the same day, and lets the user book a capped part of each gap as paid break time.
' ReloadForm queries the bookings inside a daily time window, groups the rows per user into
' PausenUser and PausenItem objects, walks each user's items in the order the query returns them,
' and fills a DataTable bound to dgDaten. The window, the minute cap and the break activity come
' from the company settings in the constructor, and the change handlers write them back and
' reload. ATFormReloading keeps handlers from re-entering while a reload or a booking run is in
' progress. Checked rows are booked through PauseZubuchen, and the grid is then reloaded.
Imports Base
Imports Base.Extensions
Imports Base.ShowMessage

Public Class frmBezahltePausen

    ''' <summary>
    ''' Start of the month that contains the selected date; together with Ende it gives the date
    ''' range passed to the query in ReloadForm.
    ''' </summary>
    Public ReadOnly Property Beginn As Date
        Get
            Return tsdpMonth.Selector.SelectedDate.ToStartOfMonth
        End Get
    End Property

    Public ReadOnly Property Ende As Date
        Get
            Return tsdpMonth.Selector.SelectedDate.ToEndOfMonth
        End Get
    End Property


#Region " Konstruktoren & Lade/Schliessroutine "


    ''' <summary>
    ''' Column names shared by the DataTable built in ReloadForm, the name lookups in PauseZubuchen
    ''' and the Select Case in dgDaten_CellFormatting, so a rename must stay consistent across all
    ''' three.
    ''' </summary>
    Private Class enDG

        Public Const UserId As String = "UserId"
        Public Const Vorname As String = "Vorname"
        Public Const Nachname As String = "Nachname"
        Public Const Funktion As String = "Funktion"
        Public Const Tag As String = "Tag"
        Public Const Start As String = "Start"
        Public Const Ende As String = "Ende"
        Public Const Pause_Total As String = "Pause (Total)"
        Public Const Pause_Bezahlt As String = "Pause (Bezahlt)"
        Public Const Aktion As String = "Aktion"

    End Class

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        txtBeginn.Text = Settings.Settings.Companys(CompanyId).BezahltePauseBeginn
        txtEnde.Text = Settings.Settings.Companys(CompanyId).BezahltePauseEnde

        ' The saved id is read into a local before the combo box is filled, because a selection
        ' change raised during filling would run cbTaetigkeit_SelectedIndexChanged and write the
        ' new selection back to this same setting.
        Dim savedTaetigkeitId = Settings.Settings.Companys(CompanyId).BezahltePauseTaetigkeitId
        nudMaxMinutes.Value = Settings.Settings.Companys(CompanyId).BezahltePauseMaxMinutes

        FillCB.mdlMySQL.Taetigkeit(cbTaetigkeit, CompanyId, False)
        ' Restores the stored break activity once the combo box holds its items.
        cbTaetigkeit.SelectedValue = savedTaetigkeitId
        cgbSettings.Collapsed = True
    End Sub

    Private Sub frmKrankliste_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = Base.ColorTable.Background.Form_Light
        tsHead.BackColor = Base.ColorTable.Background.Form_Light

        CompanyIDLabel = tslblFirmaID
        tsdpMonth.Selector.SelectedDate = Now.ToStartOfMonth
    End Sub

    Private Sub frmKrankliste_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Refresh()
        ' Refresh paints the form first, so the window is visible while the query behind
        ' ReloadForm runs.
        ReloadForm()
    End Sub

#End Region


#Region " Form-Einstellungen "

    ''' <summary>
    ''' Rebuilds the grid from the database for the selected month. Navigation and action buttons
    ''' are disabled for the duration and re-enabled in Finally, even if the query or the processing
    ''' throws.
    ''' </summary>
    Private Sub ReloadForm()
        Using New WaitCursor
            ATFormReloading = True
            Try

            tscmdRefresh.Enabled = False
            tscmdPrint.Enabled = False
            tsdpMonth.Enabled = False
            tscmdZubuchen.Enabled = False
            cmdKWBack.Enabled = False
            cmdKWForward.Enabled = False

            Using rDG As New RememberDGRow(dgDaten)
                Dim tsBeginn As TimeSpan
                Dim tsEnde As TimeSpan
                ' The boxes hold "HH:mm", so ":00" is appended to parse the text as hours, minutes
                ' and seconds, e.g. "12:30" becomes 12:30:00. If either value fails to parse, the
                ' grid keeps its previous rows unchanged.
                If TimeSpan.TryParse(txtBeginn.Text & ":00", tsBeginn) AndAlso TimeSpan.TryParse(txtEnde.Text & ":00", tsEnde) Then

                    Dim DT_Pause As DataTable = Query.Auswertungen.mdlQuery_Auswertungen.GetBezahltePausen(CompanyId, Beginn, Ende, tsBeginn, tsEnde)

                    Dim Users As New Dictionary(Of Integer, PausenUser)
                    Dim UserData As PausenUser = Nothing
                    ' Row columns are read by position: 0 user id, 1–4 name and function, 5 and 6
                    ' booking begin and end, 7 activity id, 8 reason id. The first row of a user
                    ' supplies the user fields. Every row, including that first one, is appended
                    ' to that user's Items.
                    For Each drDB As DataRow In DT_Pause.Rows
                        Dim UserId As Integer = DirectCast(drDB(0), Integer)
                        If Not Users.TryGetValue(UserId, UserData) Then
                            Dim tUserData As New PausenUser
                            With tUserData
                                .UserId = UserId
                                .Nachname = drDB(1).ToString
                                .Vorname = drDB(2).ToString
                                .FunktionId = DirectCast(drDB(3), Integer)
                                .FunktionName = drDB(4).ToString
                            End With
                            UserData = tUserData
                            Users.Add(UserData.UserId, UserData)
                        End If

                        Dim Pause As PausenItem = New PausenItem
                        Pause.Beginn = drDB(5)
                        Pause.Ende = drDB(6)
                        Pause.TaetigkeitId = DirectCast(drDB(7), Integer)
                        Pause.GrundId = drDB(8)

                        UserData.Items.Add(Pause)
                    Next

                    ' The table and grid columns are created only on the first reload; later
                    ' reloads just clear the rows, so the column setup and the cAction column
                    ' survive.
                    Dim dt As DataTable = DirectCast(dgDaten.DataSource, DataTable)
                    If dt Is Nothing Then
                        dt = New DataTable
                        dt.Columns.Add(enDG.UserId, GetType(Integer))
                        dt.Columns.Add(enDG.Nachname, GetType(String))
                        dt.Columns.Add(enDG.Vorname, GetType(String))
                        dt.Columns.Add(enDG.Funktion, GetType(String))
                        dt.Columns.Add(enDG.Tag, GetType(Date))
                        dt.Columns.Add(enDG.Start, GetType(TimeSpan))
                        dt.Columns.Add(enDG.Ende, GetType(TimeSpan))
                        dt.Columns.Add(enDG.Pause_Total, GetType(Integer))
                        dt.Columns.Add(enDG.Pause_Bezahlt, GetType(Integer))

                        dgDaten.DataSource = dt
                        ' The grid itself stays editable so the checkbox column cAction can be
                        ' ticked, while every bound column is locked read-only.
                        dgDaten.ReadOnly = False
                        For Each col As DataGridViewColumn In dgDaten.Columns
                            col.ReadOnly = True
                        Next
                        cAction.ReadOnly = False
                        dgDaten.Columns(enDG.UserId).Visible = False

                        cAction.DisplayIndex = dgDaten.ColumnCount - 1
                    Else
                        dt.Clear()
                    End If

                    Dim PauseTaetigkeitId As Integer = DirectCast(cbTaetigkeit.SelectedValue, Integer)
                    ' For each user, gaps are measured between consecutive items on the same day.
                    ' Once an item with the break activity is seen, that item and all remaining
                    ' items of that day are skipped. An already booked paid break therefore hides
                    ' the whole rest of that day.
                    For Each keyValuePair In Users
                        Dim tag As Date = Date.MinValue
                        Dim AnwesendHatEinfluss As Boolean = False
                        Dim User As PausenUser = keyValuePair.Value
                        Dim lastItem As PausenItem = Nothing
                        For Each Item As PausenItem In User.Items
                            ' A new date resets the skip flag, so an existing break booking only
                            ' affects its own day.
                            If Item.Beginn.Date <> tag Then
                                AnwesendHatEinfluss = False
                                tag = Item.Beginn.Date
                            End If
                            If Item.TaetigkeitId = PauseTaetigkeitId Then AnwesendHatEinfluss = True
                            ' Skipped items do not become lastItem, so no gap is measured across
                            ' them.
                            If AnwesendHatEinfluss Then Continue For

                            If lastItem IsNot Nothing AndAlso lastItem.Beginn.Date = Item.Beginn.Date Then
                                ' Both bookings must lie outside the break activity and have a
                                ' reason id of at most 1.
                                If lastItem.TaetigkeitId <> PauseTaetigkeitId AndAlso Item.TaetigkeitId <> PauseTaetigkeitId AndAlso lastItem.GrundId <= 1 AndAlso Item.GrundId <= 1 Then
                                    ' Worked example: the previous booking ends 12:00 and the next
                                    ' begins 12:45, so Diff is 45. With nudMaxMinutes at 30 the
                                    ' row shows 45 total and 30 paid. Overlapping or touching
                                    ' bookings give 0 or less and produce no row.
                                    Dim Diff As Integer = (Item.Beginn - lastItem.Ende).TotalMinutes
                                    If Diff > 0 Then
                                        dt.Rows.Add(User.UserId, User.Nachname, User.Vorname, User.FunktionName, Item.Beginn.Date, lastItem.Ende.TimeOfDay, Item.Beginn.TimeOfDay, Diff.ToString, Math.Min(Diff, CInt(nudMaxMinutes.Value)).ToString)
                                    End If
                                End If
                            End If
                            lastItem = Item
                        Next
                    Next
                    dgDaten.AutoResizeColumns()
                End If
            End Using

            Finally
            cmdKWBack.Enabled = True
            cmdKWForward.Enabled = True
            tscmdPrint.Enabled = True


            tscmdRefresh.Enabled = True
            tscmdZubuchen.Enabled = True
            tsdpMonth.Enabled = True

            ATFormReloading = False
            End Try
        End Using
    End Sub

#End Region

#Region " Print "

    ''' <summary>
    ''' The button stays disabled until PrintDialogClosed re-enables it.
    ''' </summary>
    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    WithEvents PrinterAsync As New PrintDialogAsync(Me)

    Private gpReport As GridPrinter
    Dim PrintFont As New Font("Verdana", 8)
    Dim pCellPadding As New SizeF(8, 4)

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

    Dim IsPrintCalced As Boolean = False
    Dim PageNumber As Integer
    ''' <summary>
    ''' Resets the state for each new print job, so the first page of every job builds a fresh
    ''' GridPrinter from the current grid.
    ''' </summary>
    Private Sub PrinterAsync_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    ''' <summary>
    ''' Each page increments the page number, then draws header and footer, scales, and prints the
    ''' next part of the grid. e.HasMorePages, as left after PrintGrid, decides whether another page
    ''' follows.
    ''' </summary>
    Private Sub PrinterAsync_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        If Not IsPrintCalced Then
            IsPrintCalced = True
            gpReport = New GridPrinter(dgDaten, e.Graphics, PrintFont)
            gpReport.HeaderTextCenter = Me.Text & Environment.NewLine & tsdpMonth.Selector.SelectedDate.ToString("MMMM, yyyy")
            gpReport.HeaderTextRight = "BetriebsNr: " & CompanyId
        End If


        With e.MarginBounds
            Dim rectPrintingArea As RectangleF = e.MarginBounds
            Dim ptCurrentPosition As PointF = New PointF(.Left, .Top)

            PageNumber += 1
            gpReport.PrintHeaderAndFooter(rectPrintingArea, ptCurrentPosition, e, PageNumber)

            gpReport.AutoScaleToPage(rectPrintingArea, ptCurrentPosition, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)

            If Not gpReport.PrintFinished Then
                gpReport.PrintGrid(ptCurrentPosition, rectPrintingArea, e)
                If e.HasMorePages Then Return
            End If
        End With
    End Sub

#End Region

#Region " Events "

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub cmdKWBack_Click(sender As Object, e As EventArgs) Handles cmdKWBack.Click
        ' Shifts the month by one. ReloadForm then shows the new month.
        tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddMonths(-1)
        ReloadForm()
    End Sub

    Private Sub cmdKWForward_Click(sender As Object, e As EventArgs) Handles cmdKWForward.Click
        tsdpMonth.Selector.SelectedDate = tsdpMonth.Selector.SelectedDate.AddMonths(1)
        ReloadForm()
    End Sub

#End Region

    ''' <summary>
    ''' Reloads only for a date change made outside a reload, and closes the drop-down first.
    ''' </summary>
    Private Sub dsMonth_DateChanged(sender As Object, e As EventArgs) Handles tsdpMonth.DateChanged
        If Not ATFormReloading Then
            tsdpMonth.HideDropDown()
            ReloadForm()
        End If
    End Sub


    Private Sub txtBeginn_TextChanged(sender As Object, e As EventArgs) Handles txtBeginn.TextChanged

    End Sub

    Private Sub txtBeginn_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBeginn.Validating
        If ATFormReloading Then Exit Sub

        ' Reloads when the text was not in normalised form or differs from the stored setting. The
        ' normalised text is saved as the new window start.
        If txtBeginn.Text <> txtBeginn.Text.ToTimeShort OrElse txtBeginn.Text <> Settings.Settings.Companys(CompanyId).BezahltePauseBeginn Then
            txtBeginn.Text = txtBeginn.Text.ToTimeShort
            If Not e.Cancel Then Settings.Settings.Companys(CompanyId).BezahltePauseBeginn = txtBeginn.Text
            ReloadForm()
        End If
    End Sub

    Private Sub txtEnde_TextChanged(sender As Object, e As EventArgs) Handles txtEnde.TextChanged

    End Sub

    Private Sub txtEnde_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEnde.Validating
        If ATFormReloading Then Exit Sub

        If txtEnde.Text <> txtEnde.Text.ToTimeShort OrElse txtEnde.Text <> Settings.Settings.Companys(CompanyId).BezahltePauseEnde Then
            txtEnde.Text = txtEnde.Text.ToTimeShort
            If Not e.Cancel Then Settings.Settings.Companys(CompanyId).BezahltePauseEnde = txtEnde.Text
            ReloadForm()
        End If
    End Sub

    ''' <summary>
    ''' Ignored while a reload runs. Otherwise the new cap is stored and the grid is rebuilt, since
    ''' the paid minutes depend on it.
    ''' </summary>
    Private Sub nudMaxMinutes_ValueChanged(sender As Object, e As EventArgs) Handles nudMaxMinutes.ValueChanged
        If ATFormReloading Then Exit Sub

        Settings.Settings.Companys(CompanyId).BezahltePauseMaxMinutes = nudMaxMinutes.Value
        ReloadForm()
    End Sub

    Private Sub cbTaetigkeit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbTaetigkeit.SelectedIndexChanged
        If ATFormReloading Then Exit Sub

        Settings.Settings.Companys(CompanyId).BezahltePauseTaetigkeitId = cbTaetigkeit.SelectedValue
        ReloadForm()
    End Sub

    Private Sub dgDaten_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgDaten.CellContentClick

    End Sub

    Private Sub dgDaten_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgDaten.CellFormatting
        ' Header cells have a negative index and are left untouched.
        If e.ColumnIndex <= -1 OrElse e.RowIndex <= -1 Then Exit Sub

        Dim Spaltenname As String = dgDaten.Columns(e.ColumnIndex).Name

        Select Case Spaltenname
            Case enDG.Start, enDG.Ende
                Dim ts As New TimeSpan
                If TimeSpan.TryParse(e.Value.ToString, ts) Then
                    e.Value = ts.ToShortTimeString
                    e.FormattingApplied = True
                End If

            ' Minute values get a German unit with the singular for one, e.g. 1 gives "1 Minute"
            ' and 45 gives "45 Minuten".
            Case enDG.Pause_Total, enDG.Pause_Bezahlt
                Dim Minuten As Integer = 0
                If Integer.TryParse(e.Value.ToString, Minuten) Then
                    e.Value = Minuten.ToString & If(Minuten = 1, " Minute", " Minuten")
                    e.FormattingApplied = True
                End If
        End Select
    End Sub

    Private Sub tscmdZubuchen_Click(sender As Object, e As EventArgs) Handles tscmdZubuchen.Click
        If ATFormReloading Then Exit Sub
        ' The flag stays set for the whole booking run. This blocks the check menu handlers and
        ' the settings handlers from changing data or reloading in between.
        ATFormReloading = True

        ' Commits a pending checkbox edit to the grid and the bound row, so the tick the user just
        ' set is seen by the loop below.
        dgDaten.EndEdit()
        If (dgDaten.CurrentRow IsNot Nothing) Then
            DirectCast(dgDaten.CurrentRow.DataBoundItem, DataRowView).EndEdit()
        End If

        Using New WaitCursor
            Try
                Dim DetailLinesToGet As New List(Of DataGridViewRow)

                For Each dgr As DataGridViewRow In dgDaten.Rows
                    ' Only rows whose action cell converts to 1 are booked.
                    If CInt(dgr.Cells(cAction.Index).Value) = 1 Then DetailLinesToGet.Add(dgr)
                Next

                If DetailLinesToGet.Count = 0 Then
                    Information("Keine Pausen zum Zubuchen ausgewählt/angehakt.")
                    ' Jumping to Abbruch still disposes the WaitCursor and reaches the flag reset
                    ' and the reload below.
                    GoTo Abbruch
                End If

                With DetailLinesToGet
                    If Question(If(.Count = 1, "Eine Pause", .Count.ToString & " Pausen") & " zum Zubuchen ausgewählt.", "Wollen Sie fortfahren?", MessageButtons.YesNo, MessageDefaultButton.Button2) <> DialogResult.Yes Then GoTo Abbruch
                End With

                For Each dgr As DataGridViewRow In DetailLinesToGet
                    PauseZubuchen(dgr)
                Next
            Catch ex As Exception
                ' An error stops the remaining rows, while rows booked before it stay booked.
                Exception(ex, "Fehler beim Zubuchen.")
            End Try
Abbruch:
        End Using

        ATFormReloading = False
        ' After the reload, days that received a booking with the break activity are skipped by
        ' ReloadForm, so booked gaps no longer appear.
        ReloadForm()
    End Sub

    ''' <summary>
    ''' Books one entry that starts at the gap start and lasts the paid minutes, using the selected
    ''' activity. Example: start 12:00 and 30 paid minutes give 12:00 to 12:30 on that day, with 0.5
    ''' hours rounded to two decimals.
    ''' </summary>
    Private Sub PauseZubuchen(dgr As DataGridViewRow)
        Dim UserId As Integer = DirectCast(dgr.Cells(enDG.UserId).Value, Integer)
        Dim tag As Date = CDate(dgr.Cells(enDG.Tag).Value).Date
        Dim iStart As Object = dgr.Cells(enDG.Start).Value
        ' An empty start cell falls back to midnight.
        Dim Start As TimeSpan = If(iStart Is Nothing, New TimeSpan, CType(iStart, TimeSpan))
        Dim Dauer As New TimeSpan(0, DirectCast(dgr.Cells(enDG.Pause_Bezahlt).Value, Integer), 0)
        Dim Ende As TimeSpan = Start + Dauer

        Query.Terminal.mdlQuery_Terminal.SetISTZeit_Manually(0, UserId, 0, 0, 0, Dauer.TotalHours.RoundDecimal(0.01), tag + Start, tag + Ende, cbTaetigkeit.SelectedValue, Enums.GrundID.Anwesend, Status.ISTZeitStatus.autoOK_Chef, #1/1/1900#, #1/1/1900#)
    End Sub

    ''' <summary>
    ''' Ticks the action checkbox on every row. Like the three handlers below, it does nothing
    ''' during a reload or a booking run.
    ''' </summary>
    Private Sub miCheckAllFilter_Click(sender As Object, e As EventArgs) Handles miCheckAllFilter.Click
        If ATFormReloading Then Exit Sub

        For Each dgr As DataGridViewRow In dgDaten.Rows
            dgr.Cells(cAction.Index).Value = 1
        Next
    End Sub

    Private Sub miUncheckAllFilter_Click(sender As Object, e As EventArgs) Handles miUncheckAllFilter.Click
        If ATFormReloading Then Exit Sub

        For Each dgr As DataGridViewRow In dgDaten.Rows
            dgr.Cells(cAction.Index).Value = 0
        Next
    End Sub

    ''' <summary>
    ''' Affects only the rows currently selected in the grid, not the whole list.
    ''' </summary>
    Private Sub miCheckSelectedFilter_Click(sender As Object, e As EventArgs) Handles miCheckSelectedFilter.Click
        If ATFormReloading Then Exit Sub

        For Each dgr As DataGridViewRow In dgDaten.SelectedRows
            dgr.Cells(cAction.Index).Value = 1
        Next
    End Sub

    Private Sub miUncheckSelectedFilter_Click(sender As Object, e As EventArgs) Handles miUncheckSelectedFilter.Click
        If ATFormReloading Then Exit Sub

        For Each dgr As DataGridViewRow In dgDaten.SelectedRows
            dgr.Cells(cAction.Index).Value = 0
        Next
    End Sub


    ''' <summary>
    ''' One instance per user id. Items keep the query's row order, and the same-day gap logic in
    ''' ReloadForm depends on that order.
    ''' </summary>
    Private Class PausenUser
        Public UserId As Integer
        Public Nachname As String
        Public Vorname As String
        Public FunktionId As Integer
        Public FunktionName As String

        Public Items As New List(Of PausenItem)
    End Class

    Private Class PausenItem
        Public Beginn As Date
        Public Ende As Date
        Public TaetigkeitId As Integer
        ''' <summary>
        ''' Compared against 1 in ReloadForm to decide whether a booking can take part in a gap.
        ''' </summary>
        Public GrundId As Enums.GrundID
    End Class

End Class
