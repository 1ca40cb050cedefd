' Shows, for a chosen day, which members of the current company have a planned entry and whether
' any booking exists for them, and prints that list. When the form is first shown it loads the
' import, anomaly and archive data once; ReloadForm then rebuilds the grid table from company and
' member data for the selected date and checks it against those three sources. Date navigation,
' refresh and the filter toggle all lead back to ReloadForm or DoFilter. The shared
' ATFormReloading flag keeps reloads from nesting and stops the autostart setting from being
' written during a reload. Printing builds a GridPrinter once per print job and pages through the
' grid.
Option Strict Off
Option Explicit On

Imports Base.Enumerations
Imports Base.Classes
Imports Base.Forms
Imports Base.Classes.Dictionaries
Imports Base.Classes.Collections
Imports Chronos.TimePlanner.Data
Imports Base.DB
Imports Base.Extensions
Imports Chronos.Query.Mitarbeiter
Imports Chronos.Query.Terminal
Imports Chronos.Query.Abteilung
Imports Chronos.Query.Zentral
Imports DP.DateSelectorItem
Imports Base.ColorTable
Imports Base

Public Class frmMissingEmployees

    ''' <summary>
    ''' Grid source with five string columns; the "Gebucht" column holds "Ja" or "Nein", which the
    ''' DoFilter row filter depends on.
    ''' </summary>
    Private dt As DataTable
    Private Import As SortableBindingList(Of EchtzeitImport)
    ''' <summary>
    ''' Archived import rows, read by position: column 1 is the user id and column 2 is the
    ''' timestamp.
    ''' </summary>
    Private dtImportArchive As DataTable
    Private Anomalies As SortableBindingList(Of EchtzeitAnomalie)

    ''' <summary>
    ''' Setzt Eigenschaften des Formulars
    ''' </summary>
    Private Sub frmMissingEmployees_Load(sender As Object, e As EventArgs) Handles Me.Load
        With Me
            .BackColor = Background.Form_Light
            tsHead.BackColor = Background.Form_Light
            ' Links the shared company id label to this form's toolstrip label.
            CompanyIDLabel = tslblFirmaID
            mickAutostart.Checked = CurrentUser.Settings.Echtzeitverwaltung.AutoStart_MissingEmployees
            tsdpDate.Selector.SelectedDate = Now.Date
        End With
    End Sub

    Private Sub frmMissingEmployees_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Refresh()
        ' The three booking sources are queried only here, so refresh and date changes reuse these
        ' lists and query only the member data again.
        Import = Chronos.Query.Terminal.mdlQuery_Terminal.GetImport(CompanyId)
        tslblImport.Text = "Import: " & Import.Count.ToString & " Einträge"
        Anomalies = Chronos.Query.Terminal.mdlQuery_Terminal.GetAnomalies(CompanyId)
        tslblAnomalies.Text = "Anomalien: " & Anomalies.Count.ToString & " Einträge"
        dtImportArchive = Chronos.Query.Terminal.mdlQuery_Terminal.GetImportArchive(CompanyId)
        tslblArchive.Text = "Archiv: " & dtImportArchive.Rows.Count.ToString & " Einträge"
        ' The flag must be cleared first, because ReloadForm does nothing while it is set.
        ATFormReloading = False
        ReloadForm()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid for the selected day: one row per company member that also appears in the
    ''' member list, with the planned kind, the planned times and a booked flag.
    ''' </summary>
    Private Sub ReloadForm()
        If Not ATFormReloading Then
            Using New WaitCursor
                ATFormReloading = True
                ' Controls that can start another reload stay disabled until the rebuild finishes.
                tscmdRefresh.Enabled = False
                tscmdPrint.Enabled = False
                tsdpDate.Enabled = False
                cmdKWBack.Enabled = False
                cmdKWForward.Enabled = False
                Using rdgr As New RememberDGRow(dgDaten)
                    With dgDaten
                        ' Columns are created only on the first call; later calls keep the schema
                        ' and only clear the rows.
                        If dt Is Nothing Then
                            dt = New DataTable
                            dt.Columns.Add("Name", GetType(String))
                            dt.Columns.Add("Funktion", GetType(String))
                            dt.Columns.Add("Art", GetType(String))
                            dt.Columns.Add("Soll", GetType(String))
                            dt.Columns.Add("Gebucht", GetType(String))
                        Else
                            dt.Rows.Clear()
                        End If
                        Dim d As Date = tsdpDate.Selector.SelectedDate
                        Dim dtMembers As DataTable = mdlQuery_Mitarbeiter.GetMemberList(CompanyId, False, False)
                        ' The company object is built for the single day d, so its members carry
                        ' that day's deviations, absences and turnus.
                        Dim aCmp As New Company(CompanyId, d, d, False)
                        For Each aMem As Member In aCmp.Members
                            For Each DtRow As DataRow In dtMembers.Rows
                                ' Matches the member to its member-list row by ID to get name and
                                ' department; members without a matching row produce no grid row.
                                If CInt(DtRow("ID")) = aMem.UID Then
                                    Dim Name As String = DtRow("vorname").ToString & " " & DtRow("nachname").ToString
                                    Dim Abteilung As String = DtRow("Abteilung").ToString
                                    Dim Art As String = String.Empty
                                    Dim Soll As String = String.Empty
                                    Dim Gebucht As Boolean = False
                                    ' Sources are checked in a fixed priority, and only the first
                                    ' that applies sets Art and Soll: one-off deviations, absence,
                                    ' holiday, repeating deviation, then regular turnus. If none
                                    ' applies, both stay empty.
                                    If aMem.Deviations.Count > 0 Then
                                        For Each aDV As DevOnceItem In aMem.Deviations
                                            If Soll <> String.Empty Then
                                                Soll &= ", "
                                            End If
                                            ' Intervals are joined with ", ", e.g. two deviations
                                            ' 08:00–12:00 and 13:00–17:00 give "08:00 - 12:00,
                                            ' 13:00 - 17:00", with the exact format following the
                                            ' current culture.
                                            Soll &= aDV.Begin.ToShortTimeString & " - " & aDV.End.ToShortTimeString
                                        Next
                                        Art = "Turnusabweichung"
                                    ElseIf aMem.Absences.Count > 0 Then
                                        ' Only the first absence is shown, as the description of
                                        ' its reason enum.
                                        Soll = aMem.Absences(0).AbsenceReasonID.GetEnumDescription
                                        Art = "Abwesenheit"
                                        ' Absence and holiday count as booked, so the booking
                                        ' sources below are skipped for them.
                                        Gebucht = True
                                    ElseIf tsdpDate.Selector.SelectedDate.IsFeiertag() Then
                                        Soll = tsdpDate.Selector.SelectedDate.GetFeiertag(False)
                                        Art = "Feiertag"
                                        Gebucht = True
                                    ElseIf aMem.HasDevRepOnDay(d) Then
                                        ' Only repeating deviations that fall on d are listed,
                                        ' with begin and end resolved for that date.
                                        For Each aDV As DevRepItem In aMem.RepDeviations.Where(Function(x) x.IsOnDate(d))
                                            If Soll <> String.Empty Then
                                                Soll &= ", "
                                            End If
                                            Soll &= aDV.Begin(d).ToShortTimeString & " - " & aDV.End(d).ToShortTimeString
                                        Next
                                        Art = "Zykl. Turnusabweichung"
                                    ElseIf aMem.Turnus.Count > 0 Then
                                        For Each aDV As TurnusItem In aMem.Turnus
                                            If Soll <> String.Empty Then
                                                Soll &= ", "
                                            End If
                                            Soll &= aDV.Begin.ToShortTimeString & " - " & aDV.End.ToShortTimeString
                                        Next
                                        Art = "Turnus"
                                    End If
                                    ' Booking sources are checked in turn: anomalies, then the
                                    ' current import, then the archive. The first match for the
                                    ' same user and date ends the search.
                                    If Not Gebucht Then
                                        For Each sAnomalie As EchtzeitAnomalie In Anomalies
                                            If sAnomalie.UID = aMem.UID AndAlso sAnomalie.Datum = d Then
                                                Gebucht = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    If Not Gebucht Then
                                        For Each sImport As EchtzeitImport In Import
                                            ' Import timestamps carry a time of day, so only the
                                            ' date part is compared with d.
                                            If sImport.UserId = aMem.UID AndAlso sImport.Datum.Date = d Then
                                                Gebucht = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    If Not Gebucht Then
                                        For Each rImportArchive As DataRow In dtImportArchive.Rows
                                            If CInt(rImportArchive(1)) = aMem.UID AndAlso CDate(rImportArchive(2)).Date = d Then
                                                Gebucht = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    dt.Rows.Add(Name, Abteilung, Art, Soll, If(Gebucht, "Ja", "Nein"))
                                    ' Stops scanning the member list once this member's row has
                                    ' been written.
                                    Exit For
                                End If
                            Next
                        Next
                        ' The filter is applied before binding, so the grid shows the filtered
                        ' view immediately.
                        DoFilter()
                        .DataSource = dt
                        .AutoResizeColumns()
                    End With
                End Using
                cmdKWBack.Enabled = True
                cmdKWForward.Enabled = True
                tscmdPrint.Enabled = True
                tscmdRefresh.Enabled = True
                tsdpDate.Enabled = True
                ATFormReloading = False
            End Using
        End If
    End Sub

    Private Sub tsdpDate_DateChanged(sender As Object, e As EventArgs) Handles tsdpDate.DateChanged
        tsdpDate.HideDropDown()
        ReloadForm()
    End Sub

#Region "Printing"
    ''' <summary>
    ''' Print dialog wrapper whose events drive the BeginPrint and PrintPage handlers below.
    ''' </summary>
    Private WithEvents PrinterAsync As PrintDialogAsync = New PrintDialogAsync(Me)
    Private gpReport As GridPrinter
    Private PrintFont As Font = New Font("Verdana", 8)
    Private pCellPadding As SizeF = New SizeF(8, 4)
    Private PageNumber As Integer
    ''' <summary>
    ''' Tells the first PrintPage call of a job to build a new GridPrinter; BeginPrint clears it
    ''' again.
    ''' </summary>
    Private IsPrintCalced As Boolean = False
    Private Sub tscmdPrint_Click(sender As Object, e As EventArgs) Handles tscmdPrint.Click
        ' Printing stays disabled until the dialog closes, so only one print dialog is open at a
        ' time.
        tscmdPrint.Enabled = False
        PrinterAsync.ShowPrintDialogAsync()
    End Sub

    Private Sub PrinterAsync_PrintDialogClosed() Handles PrinterAsync.PrintDialogClosed
        tscmdPrint.Enabled = True
    End Sub

    Private Sub PrinterAsync_BeginPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles PrinterAsync.BeginPrint
        ' Resets per-job state so each print job starts at page 1 with a freshly built
        ' GridPrinter.
        IsPrintCalced = False
        PageNumber = 0
    End Sub

    Private Sub PrinterAsync_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrinterAsync.PrintPage
        If Not IsPrintCalced Then
            IsPrintCalced = True
            ' Built once per job from the grid's current contents, with the form title and the
            ' long selected date in the centre header and the company id on the right.
            gpReport = New GridPrinter(dgDaten, e.Graphics, PrintFont) With {
                        .HeaderTextCenter = Text & System.Environment.NewLine & tsdpDate.Selector.SelectedDate.ToLongDateString,
                        .HeaderTextRight = "BetriebsNr: " & CompanyId
                        }
        End If

        With e
            Dim marginBounds As RectangleF = .MarginBounds
            ' Each page increments the counter before headers are drawn, so the first page prints
            ' as 1.
            PageNumber += 1
            Dim startAt As PointF = New PointF(marginBounds.Left, marginBounds.Top)
            gpReport.PrintHeaderAndFooter(marginBounds, startAt, e, PageNumber)

            ' Scales the grid horizontally to fit the page width and leaves the vertical scale
            ' unchanged.
            gpReport.AutoScaleToPage(marginBounds, startAt, e, GridPrinter.AutoScale.ShrinkOrStrech, GridPrinter.AutoScale.None)

            If Not gpReport.PrintFinished Then
                ' PrintGrid continues from where the previous page stopped; HasMorePages tells the
                ' print loop whether another page follows.
                gpReport.PrintGrid(startAt, marginBounds, e)
                If .HasMorePages Then Return
            End If
        End With
    End Sub

#End Region

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub cmdKWBack_Click(sender As Object, e As EventArgs) Handles cmdKWBack.Click
        ' Moves the selected date back one day and rebuilds the grid.
        tsdpDate.Selector.SelectedDate = tsdpDate.Selector.SelectedDate.AddDays(-1)
        ReloadForm()
    End Sub

    Private Sub cmdKWForward_Click(sender As Object, e As EventArgs) Handles cmdKWForward.Click
        ' Moves the selected date forward one day and rebuilds the grid.
        tsdpDate.Selector.SelectedDate = tsdpDate.Selector.SelectedDate.AddDays(1)
        ReloadForm()
    End Sub


    Private Sub dsMonth_DateChanged(sender As Object, e As EventArgs) Handles tsdpDate.DateChanged
        ' Runs only when no reload is in progress, so a date set during a rebuild does not start
        ' another one.
        If Not ATFormReloading Then
            tsdpDate.HideDropDown()
            ReloadForm()
        End If
    End Sub

    Private Sub tscmdHideActive_CheckedChanged(sender As Object, e As EventArgs) Handles tscmdHideActive.CheckedChanged
        ' The button image mirrors the checked state, and the filter is applied again at once
        ' without reloading.
        If tscmdHideActive.Checked Then
            tscmdHideActive.Image = My.Resources.Resources.CheckedTrue
        Else
            tscmdHideActive.Image = My.Resources.Resources.CheckedFalse
        End If
        DoFilter()
    End Sub

    Private Sub DoFilter()
        If dt IsNot Nothing Then
            ' When checked, only rows with no booking are shown; otherwise the filter is cleared
            ' and every row is visible.
            If tscmdHideActive.Checked Then
                dt.DefaultView.RowFilter = "Gebucht = 'Nein'"
            Else
                dt.DefaultView.RowFilter = String.Empty
            End If
        End If
    End Sub

    Private Sub mickAutostart_Click(sender As Object, e As EventArgs) Handles mickAutostart.Click
    End Sub

    Private Sub mickAutostart_CheckedChanged(sender As Object, e As EventArgs) Handles mickAutostart.CheckedChanged
        ' Writes the autostart preference back to the user settings only when the change does not
        ' happen while ATFormReloading is set.
        If Not ATFormReloading Then
            CurrentUser.Settings.Echtzeitverwaltung.AutoStart_MissingEmployees = mickAutostart.Checked
        End If
    End Sub
End Class
