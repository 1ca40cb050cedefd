' Shows a user's open working days for the last _EditDays days up to today as a grid grouped under
' Turnus header rows, next to a mail inbox, and lets the user confirm, edit or delete a day's
' actual (IST) times. ReloadForm rebuilds the grid from GetZeitterminalV2 and, while doing so,
' fills CollectiveBookDays with each day whose OK cell stayed a button. That list drives both the
' single OK click and the accept-days button; both go through BookDay and then reload. Editing
' opens frmZeitterminalEdit as an MDI child and locks this form until it closes. IsBusy is the
' shared gate that disables grid and toolbar during loads and keeps the menu checkboxes from
' writing user settings.
Imports Base
Imports Base.ColorTable
Imports Base.ColorTable.Background
Imports Base.Extensions
Imports Base.ShowMessage

Imports Chronos.Extensions
Imports Chronos.GUI.mdlnterface
Imports Chronos.Query.Abwesenheit.mdlQuery_Abwesenheit
Imports Chronos.Query.Deviation_Rep.mdlQuery_Deviation_Rep
Imports Chronos.Query.Firma.mdlQuery_Firma
Imports Chronos.Query.Terminal.mdlQuery_Terminal
Imports Chronos.Settings
Imports Chronos.TimeWalker.TimeWalker

Public Class frmZeitterminalV2
    Inherits ATFormEx

    ''' <summary>
    ''' Job list of the company, fetched on the first cyclic-deviation booking in BookDay and reused
    ''' for every later day booked through this form.
    ''' </summary>
    Private Jobs As JobCollection
    ''' <summary>
    ''' Set in Shown from the company's capture mode; when True, ReloadForm skips the grid entirely
    ''' because the real-time capture panel is shown instead.
    ''' </summary>
    Private prv_ShowEZTerminal As Boolean = False

    ''' <summary>
    ''' Created lazily in BookDay; its KVID is overwritten with each booked day's KVItem before
    ''' CheckForLZ is called, so one instance serves all days.
    ''' </summary>
    Dim KV As KVItem

    Private IsBookAbsenceIgnoresTimeRestriction As Boolean

    Private prv_EditRights As Boolean
    Private prv_EditDays As Integer

    ''' <summary>
    ''' Starts True without going through the setter, so the constructor can set the menu checkboxes
    ''' before InitializeComponent has created the toolbar and grid, and the CheckedChanged handlers
    ''' fired then do not write the values back to the user settings.
    ''' </summary>
    Private prv_IsBusy As Boolean = True

    ''' <summary>
    ''' Re-entrancy guard for CellClick, so a second click while a booking, dialog or reload is
    ''' still running is ignored.
    ''' </summary>
    Private TerminalClicked As Boolean = False

    ''' <summary>
    ''' The open edit form, if any; Activated forwards focus to it so this locked form cannot be
    ''' worked on while the edit form is open.
    ''' </summary>
    Private SubForm As Form = Nothing

    ''' <summary>
    ''' Days that still show an OK button after the last reload, in grid order; cleared and refilled
    ''' by every ReloadForm, so it never outlives the rows it belongs to.
    ''' </summary>
    Private ReadOnly CollectiveBookDays As New List(Of GetZeitterminalV2Result)

    ' Einmaliger Empty Bitmap, der wiederverwendet werden muss.
    ' Bspw zum Setzen von Cell-Image als auch als (einzigstes) Feld in SpalteImage, das nicht angezeigt wird
    Private Shared ReadOnly EMPTY_BITMAP As Image = New Bitmap(1, 1)

    ' Gemeinsame Schrift für alle Turnus-Kopfzeilen
    Private Shared ReadOnly HEADER_FONT As Font = New Font("Verdana", 9, FontStyle.Bold)

    ' Form Rechte, und gleichzeitig Berechtigung für "Alle Mitarbeiter" anzeigen
    Public Property _EditRights() As Boolean
        Get
            Return prv_EditRights
        End Get
        Set(value As Boolean)
            prv_EditRights = value
        End Set
    End Property

    ''' <summary>
    ''' Number of days back from today that ReloadForm loads, for example 7 loads from the date
    ''' seven days ago up to today.
    ''' </summary>
    Public Property _EditDays() As Integer
        Get
            Return prv_EditDays
        End Get
        Set(value As Integer)
            prv_EditDays = value
        End Set
    End Property

    '''<summary>
    ''' Setzt alle Klick-Möglichkeiten auf Warten und verbietet ein Neuladen
    ''' </summary>
    Public Property IsBusy() As Boolean
        Get
            Return prv_IsBusy
        End Get
        Set(value As Boolean)
            prv_IsBusy = value
            ' Disabling refresh, accept and grid together keeps a click from starting a booking or
            ' reload while ReloadForm is clearing and refilling the rows; ATFormReloading mirrors
            ' the flag for handlers that test it instead.
            tscmdRefresh.Enabled = Not value
            tscmdAcceptDays.Enabled = Not value
            dgTerminal.Enabled = Not value
            ATFormReloading = value
        End Set
    End Property

    Public Sub New(UID As Integer)
        ' Externe Variablen übernehmen
        UserID = UID
        ' Rights are checked against the displayed UserID, so viewing another user's terminal
        ' depends on the current user's right over that user; the result also feeds the edit-day
        ' range below.
        _EditRights = CurrentUser.Rights.HasRightForUser(21, UserID)
        _EditDays = GetEditDays(CompanyId, prv_EditRights)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Checked States form usersettings übernehmen
        mickAutostart.Checked = CurrentUser.Settings.Terminal.Autostart
        ' Setting Checked raises CheckedChanged, which shows or hides the KW and day columns right
        ' away while the initial busy state stops the settings from being saved again.
        mickKW.Checked = CurrentUser.Settings.Terminal.KWVisible
        mickDay.Checked = CurrentUser.Settings.Terminal.DayVisible
    End Sub

    Private Sub frmZeitterminal_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Allgemeine Hintergrundfarben
        lblHeaderColor.BackColor = ColorTable.Background.Form_Light
        lblHeadertext.BackColor = ColorTable.Background.Form_Light
        lblHeaderHinweis.BackColor = ColorTable.Background.Form_Light
        tsZeitterminal.BackColor = ColorTable.Background.Form_Light

        ' Text für InfoBar setzen
        lblHeadertext.Text = "Offene Zeiten"

        ' Anfangsinformation auf aktuelle Zeit setzen
        lblHeaderHinweis.Text = Now.ToString("d. MMMM yyyy, dddd - HH:mm:ss")

        ' Highlightfarbe für DG
        dgTerminal.HighlightColor = Form_Dark

        ' Benutzername anzeigen
        UsernameLabel = tslblUsername

        ' W10 Renderer für tsMail
        tsMail.Renderer = New ToolstripW10Renderer

        ' Farben für Color
        Me.BackColor = ColorTable.Background.Form_Light

        ' Firmensettings
        IsBookAbsenceIgnoresTimeRestriction = Settings.Companys(CompanyId).BookAbsenceIgnoresTimeRestriction
        ' Company flags decide which of the OK, edit and delete button columns the grid offers.
        Dim BlockConfirm = Settings.Companys(CompanyId).BlockTerminalConfirm
        Dim BlockEdit = Settings.Companys(CompanyId).BlockTerminalEdit
        Dim BlockDel = Settings.Companys(CompanyId).BlockTerminalDel


        ' Spalten ein/ausblenden je nach ERfassungsart
        cOK.Visible = Not BlockConfirm
        ' Edit needs both editing and confirming allowed, so blocking confirmation hides it as
        ' well.
        cEdit.Visible = Not BlockEdit AndAlso Not BlockConfirm
        ' Delete is offered only when deleting is allowed, editing is blocked and confirming is
        ' allowed; with editing allowed, deleting is left to the edit form instead.
        cDel.Visible = Not BlockDel AndAlso BlockEdit AndAlso Not BlockConfirm

        mickAutoMailReadOnOpen.Checked = CurrentUser.Settings.Mail.AutoMailReadOnOpen

        ' Zweite Button "Tag verwalten" nur anzeigen, wenn nicht von Editrights ausgeblendet
        tscmdEditDay.Visible = _EditRights OrElse Not BlockEdit

        ' Text für MailLabel löschen
        tslblMailCount.Text = ""

    End Sub

    Private Sub frmZeitterminal_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Refresh()

        ' Forecolor is set here, after Refresh, rather than in Load.
        dgTerminal.DefaultCellStyle.ForeColor = Color.Black

        ' Terminal aufzeichnen?
        Dim bShowEZTerminal As Boolean = (Settings.Companys(CompanyId).ErfassungsArt = TimeWalker.ErfassungsArt.Echtzeit AndAlso Settings.Companys(CompanyId).IsEZTerminal = True)
        ' Real-time capture replaces the list of days to book only when the company records in
        ' real time and has the terminal variant enabled; both conditions are required.
        If bShowEZTerminal Then
            pZeitErfassen.Visible = True
            pZuBuchendeZeiten.Visible = False

            ' Controls ADD
            EchtzeitErfassung1._UID = UserID
            EchtzeitErfassung1._FirmaID = CompanyId

            ' Heute verabeiten ausblenden
            tscmdEditDay.Visible = False
        Else
            pZeitErfassen.Visible = False
            pZuBuchendeZeiten.Visible = True
        End If
        prv_ShowEZTerminal = bShowEZTerminal
        ' prv_ShowEZTerminal must be assigned before this call, because ReloadForm reads it to
        ' decide whether to build the grid at all.
        ReloadForm()

        ' Focus setzen, damit FormClick nicht gleich zündet
        lblHeaderColor.Focus()
    End Sub

    Public Sub ReloadForm()

        Using New WaitCursor
            IsBusy = True

            Dim strStep = "ReloadMails"

            Try
                ' The inbox belongs to the logged-in user, so when another user's terminal is
                ' shown the mail side is collapsed and disabled instead of reloaded.
                If CurrentUser.UserID <> UserID Then
                    scMain.Panel1Collapsed = True
                    tsMail.Enabled = False
                    mvPosteingang.Enabled = False
                Else
                    ' Mails laden
                    mvPosteingang.UserId = UserID
                    mvPosteingang.Reload()
                End If

                ' Zero makes the first day emit a Turnus header unless its TurnusID is itself 0.
                Dim intLastTurnus As Integer = 0

                If prv_ShowEZTerminal Then
                    strStep = "ShowEZTerminal=True"
                Else

                    strStep = "ReloadTerminal"

                    Using rr As New RememberDGRow(dgTerminal)
                        ' Terminal laden
                        strStep = "HoleTerminalDaten"
                        ' Range is date-only on both ends: with _EditDays = 7 it asks for the day
                        ' seven days ago through today, independent of the current time of day.
                        Dim SqlTerminal = GetZeitterminalV2(UserID, (Now.AddDays(prv_EditDays * -1).Date), Now.Date)

                        ' DG leeren
                        dgTerminal.Rows.Clear()
                        ' Grid and list are cleared together so that the collected days always
                        ' match the rows on screen.
                        CollectiveBookDays.Clear()

                        ' DG füllen
                        If SqlTerminal.Any Then

                            For Each t In SqlTerminal
                                ' Raus falls verlassen
                                If IsDisposed OrElse dgTerminal.Columns.Count = 0 Then Exit Sub


                                With dgTerminal
                                    ' Turnusüberschrift
                                    strStep = "SetzteÜberschrift"
                                    ' A header is written whenever TurnusID changes from the
                                    ' previous row, so rows of one Turnus must arrive
                                    ' consecutively or the same header would appear again.
                                    If intLastTurnus <> t.TurnusID Then
                                        ' Interne Varible aktualisieren
                                        intLastTurnus = t.TurnusID

                                        ' Wenn ein Ende des Turnus in 50 Jahren => laufend
                                        ' (Man hätte vermutlich NULL eintragen sollen, jetzt aber zu spät.)
                                        If t.Turnus_Beginn.AddYears(50) = t.Turnus_Ende Then
                                            DG_AddTurnusHeader($"{t.Turnus_Beginn:dd.MM.yyyy} (laufend)")
                                        Else
                                            DG_AddTurnusHeader($"{t.Turnus_Beginn:dd.MM.yyyy} bis {t.Turnus_Ende:dd.MM.yyyy}")
                                        End If

                                    End If

                                    strStep = "SetzeTageszeilen"
                                    ' The target-time branches below are tried in order and only
                                    ' the first match adds a row: Turnus deviation times, then a
                                    ' named absence on a Turnus day, then a cyclic deviation, then
                                    ' a plain Turnus time on a non-holiday; a holiday with only
                                    ' Turnus time gets no row here.
                                    Dim newDGRow As DataGridViewRow = Nothing

                                    ' SOLLZEIT
                                    ' Satzeinheit schreiben solange kein Abwesenheitstag

                                    If Not t.TurAbw_Zeiten.IsEmpty Then
                                        ' Ein Tag mit einer TurAbw-Zeit
                                        newDGRow = DG_AddRow(t, t.TurAbw_Zeiten)

                                    ElseIf Not t.Abwesenheitname.IsEmpty AndAlso Not t.Turnuszeit.IsEmpty Then
                                        ' Ein Tag mit einer Abwesenheit
                                        newDGRow = DG_AddRow(t, t.Abwesenheitname)
                                        ' Absence names are shown in red; the OK cell becomes text
                                        ' because no matching Turnus deviation exists that could
                                        ' be confirmed for it.
                                        newDGRow.Cells(cZeiten.Index).Style.ForeColor = Color.Red

                                        ' ERL-14203: In diesem Fall ist NIE ein Editieren möglich, da keine entprechende TurAbw liegen wird
                                        newDGRow.Cells(cOK.Index) = New DataGridViewTextBoxCell

                                    ElseIf Not t.DevRepZeiten.IsEmpty Then
                                        ' Ein Tag mit einer zyklischen Abweichung
                                        newDGRow = DG_AddRow(t, t.DevRepZeiten)

                                    ElseIf Not t.Turnuszeit.IsEmpty AndAlso t.Feiertagname.IsEmpty Then
                                        ' Ein Tag mit einer Turnuszeit
                                        newDGRow = DG_AddRow(t, t.Turnuszeit)

                                    End If

                                    ' ISTZEIT 
                                    strStep = "ISTZEIT"
                                    ' Actual times either create the row when no target row
                                    ' exists, or replace the shown text, except on absence days
                                    ' where the absence name stays visible.
                                    If Not t.ISTZeiten.IsEmpty Then
                                        If newDGRow Is Nothing Then
                                            ' Falls keine Sollzeit 
                                            newDGRow = DG_AddRow(t, t.ISTZeiten)
                                        Else
                                            ' Falls Sollzeit, letzte Zeile anpassen.
                                            If t.Abwesenheitname.IsEmpty Then
                                                newDGRow.Cells(cZeiten.Index).Value = t.ISTZeiten
                                            End If
                                        End If

                                        ' Schwarze ForeColor für Cell, falls vorher rot (Turnuszeit) um IST schwarz anzuzeigen
                                        If Not t.TurAbw_Zeiten.IsEmpty Then newDGRow.Cells(cZeiten.Index).Style.ForeColor = Color.Black

                                        ' Buchunggzeit setzen, dass man Soll/Ist unterscheiden kann
                                        ' Leeres Feld, da Spaltenbreite geleert werden muss (gleich wie Kopfzeile ohne Inhalt).
                                        ' Alt: Wäre entsprechender Inhalt eingetragen, würde automatisch die lange Zeile in der Spalte bestimmen
                                        newDGRow.Cells(cOK.Index) = New DataGridViewTextBoxCell
                                        ' A text cell in the OK column marks the day as already
                                        ' confirmed; the loop below and CellClick both tell
                                        ' bookable days apart by whether this cell is still a
                                        ' button.
                                        newDGRow.Cells(cOK.Index).Style.ForeColor = Color.Green
                                        newDGRow.Cells(cOK.Index).Value = "Bestätigt"
                                    End If

                                    ' Färben der Datumszeile, falls Sonntag
                                    strStep = "FärbeDatum"
                                    ' AndAlso binds tighter than OrElse, so this reads as Sunday
                                    ' without holiday or any holiday, and either case colours date
                                    ' and weekday red.
                                    If newDGRow IsNot Nothing AndAlso (t.Feiertagname.IsEmpty AndAlso t.Tagesdatum.DayOfWeek = DayOfWeek.Sunday OrElse Not t.Feiertagname.IsEmpty) Then
                                        newDGRow.Cells(cDatum.Index).Style.ForeColor = Color.Red
                                        newDGRow.Cells(cDay.Index).Style.ForeColor = Color.Red
                                    End If

                                    ' Liste kollektives Booken an?
                                    If newDGRow IsNot Nothing AndAlso Not TypeOf newDGRow.Cells(cOK.Index) Is DataGridViewTextBoxCell Then
                                        ' Only rows whose OK cell is still a button are collected,
                                        ' which excludes confirmed days, absence days and the
                                        ' grid's headers.
                                        CollectiveBookDays.Add(t)
                                    End If
                                End With
                            Next
                        End If
                    End Using

                    ' Markierung entfernen
                    dgTerminal.ClearSelection()
                    ' Panel is shown again here after a failed load had hidden it.
                    pZuBuchendeZeiten.Visible = True
                End If
                strStep = "FärbeDatum"
            Catch ex As Exception
                ' strStep names the last step reached, so the message tells which part of the load
                ' failed.
                ShowMessage.Exception(ex, $"Unbehandelte Ausnahme beim Laden des Formulars bei Step '{strStep}' {Name}. Bitte erneut öffnen oder aktualisieren. (ReloadForm)")
                ' The next successful grid load makes this panel visible again.
                pZuBuchendeZeiten.Visible = False
            Finally
                ' Runs on every exit path, including the early Exit Sub inside the loop, so the
                ' toolbar and grid are enabled again.
                IsBusy = False
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Header rows put the string "Turnus" into the date column; their OK, edit and delete cells
    ''' are replaced by text cells so CellClick, which only acts on button cells, never reads that
    ''' string as a date.
    ''' </summary>
    Private Sub DG_AddTurnusHeader(col4Text As String)
        ' Add Header
        dgTerminal.Rows.Add({"", "", "Turnus", col4Text, EMPTY_BITMAP})

        ' Letzte zugefügte Zeile als Turnustext formatieren
        Dim newDGRow As DataGridViewRow = dgTerminal.Rows(dgTerminal.RowCount - 1)

        ' Kopfdaten: OK/Edit/Del leer
        newDGRow.Cells(cOK.Index) = New DataGridViewTextBoxCell
        newDGRow.Cells(cEdit.Index) = New DataGridViewTextBoxCell
        newDGRow.Cells(cDel.Index) = New DataGridViewTextBoxCell

        ' Gelbe Hintergrundfarbe für Kopfzeilen
        For Each cell As DataGridViewCell In newDGRow.Cells
            ' Colour and font are applied per cell, which also covers the three replaced text
            ' cells.
            cell.Style.BackColor = Color.LightGoldenrodYellow
            cell.Style.Font = HEADER_FONT
        Next
    End Sub

    ''' <summary>
    ''' Dimmt eine neue Zeile mit Tag- und KW-Infos und der übergebenene Column4 (Custom-Info)
    ''' </summary>
    ''' <param name="Day">Objekt mit allen Kopfdaten</param>
    ''' <param name="col4Text">Zu schreibender Wert in Column4</param>
    ''' <returns>Das DataGridViewRow-Objekt</returns>
    Private Function DG_AddRow(Day As GetZeitterminalV2Result, col4Text As String) As DataGridViewRow
        ' Add Header
        dgTerminal.Rows.Add({Day.Tagesdatum.ToWeekNumber, Day.Tagesdatum.ToString("ddd"), Day.Tagesdatum, col4Text, If(Day.IsNachtdienst, My.Resources.ApoM_Icons.nachtdienst, EMPTY_BITMAP)})
        ' Rows.Add appends at the end, so the last row is the one just created; the fifth column
        ' gets the night-duty icon or the shared empty bitmap.
        Return dgTerminal.Rows(dgTerminal.Rows.Count - 1)
    End Function

    ''' <summary>
    ''' The clock only ticks while the form is active, and an open edit form is brought forward
    ''' instead of this locked one.
    ''' </summary>
    Private Sub frmZeitterminal_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Timer starten
        tTime.Enabled = True
        If SubForm IsNot Nothing Then
            SubForm.Activate()
        End If
    End Sub

    Private Sub frmZeitterminal_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        ' Timer stoppen
        tTime.Enabled = False
    End Sub

    Private Sub dgTerminal_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgTerminal.CellContentClick
    End Sub

    Private Sub dgTerminal_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgTerminal.CellClick
        ' Delegieren, sofern nicht schon ein anderer Click stattfindet.
        If TerminalClicked Then Exit Sub
        ' Negative indexes come from clicks on column or row headers, which carry no day.
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex < 0 Then Exit Sub

        ' Reset in Finally so that an exception in booking or reloading cannot leave the grid
        ' permanently unresponsive to clicks.
        TerminalClicked = True
        Try

        ' Only button cells act; text cells in headers, confirmed days and absence days make the
        ' click a no-op.
        If TypeOf dgTerminal.CurrentCell Is DataGridViewButtonCell Then

            ' Speicherung um Datum
            Dim CurrentDate As Date = dgTerminal.Rows(e.RowIndex).Cells(cDatum.Index).Value

            Select Case e.ColumnIndex
                Case cOK.Index
                    ' Den Terminal-Tag aus der Collection finden, bei dem das Datum gleich ist
                    Dim Tag = CollectiveBookDays.Find(Function(d) d.Tagesdatum = CurrentDate)
                    ' The OK button exists only on rows added to CollectiveBookDays, so looking up
                    ' by the row's date finds that same day; reloading afterwards turns the booked
                    ' day into a confirmed row.
                    BookDay(Tag)
                    ReloadForm()

                Case cEdit.Index
                    OpenSubForm(CurrentDate)

                Case cDel.Index
                    ' IST Zeiten am Tag löschen
                    Dim dt As DataTable = GetISTZeitenBetweenDates(UserID, CurrentDate, CurrentDate)
                    Dim cnt As Integer = dt.Rows.Count

                    If cnt > 0 Then
                        ' Second button is the default, so pressing Enter does not delete the
                        ' day's times.
                        Dim result = ShowMessage.Question("Sollen die hinterlegten Zeiten gelöscht werden? ", "", MessageButtons.YesNo, MessageDefaultButton.Button2)

                        If result = DialogResult.Yes Then
                            DelISTZeitenBetweenDates(UserID, CurrentDate, CurrentDate, "frmZeitterminal - Button cDel")
                            ' Deleting times can change the night-shift break, so it is
                            ' recalculated for that date when the company counts it as time
                            ' compensation.
                            If Settings.Companys(CompanyId).NightshiftBreakIsZa Then
                                RefreshNdBreakOnDate(CompanyId, UserID, CurrentDate)
                            End If

                            ReloadForm()
                        End If
                    Else
                        ShowMessage.Information($"Keine IST-Zeiten für den {CurrentDate:dd.MM.yyyy} gefunden.")
                    End If
            End Select
        End If
        Finally
            TerminalClicked = False
        End Try
    End Sub

    Private Sub BookDay(dayToBook As GetZeitterminalV2Result)
        Dim CurrentDate = dayToBook.Tagesdatum

        ' Ist schon eine IST_Zeit gebucht? >> Frage Überschreiben
        Dim ist As DataTable = GetISTZeitenBetweenDates(UserID, CurrentDate, CurrentDate)

        ' Existing actual times trigger a three-way choice: Yes keeps them and adds the new ones,
        ' No deletes them first, Cancel skips this day.
        If ist.HasRows Then
            ' Ist bereits ISTZeit an aktuellem Tag gebucht, Frage Überschreiben.
            Select Case ShowMessage.Question($"Am {CurrentDate:dd.MM.yyyy} wurden {ist.Rows.Count} Zeiten gefunden.",
                    "Ergänzen  - Aktuelle Zeiten behalten und ergänzen" & Environment.NewLine &
                    "Ersetzen   - vorhandene Zeiten LÖSCHEN und ersetzen" & Environment.NewLine &
                    "Abbrechen - nichts tun", MessageButtons.YesNoCancel, MessageDefaultButton.Button1, MessageImage.Question, "Ergänzen", "Ersetzen", "")

                Case DialogResult.Yes
                    ' Ergänzen >> NIX
                Case DialogResult.No
                    ' Ersetzen >> Vorhandene ISTZeiten am Tag löschen
                    DelISTZeitenBetweenDates(UserID, CurrentDate, CurrentDate, "frmZeitterminal - Tag bestätigt")
                ' Cancel leaves only this day; during collective booking the remaining days are
                ' still booked.
                Case DialogResult.Cancel
                    TerminalClicked = False
                    Exit Sub
            End Select
        End If

        ' Turnus oder TurAbw??
        If Not dayToBook.TurAbw_Zeiten.IsEmpty Then
            ' TurAbw
            SetISTZeit_FromTurAbw_OnDay(UserID, CurrentDate, Status.ISTZeitStatus.autoOK_User)
        Else
            ' Turnus/Freizeitausgleich
            If Not dayToBook.DevRepZeiten.IsEmpty Then
                ' Zyklische Abweichung
                Try
                    ' Cyclic deviations are booked row by row, with column 1 as start, 2 as end, 3
                    ' as job id and 6 as reason code.
                    Dim dbDeviationRep As DataTable = GetDeviation_Rep_OnDate(UserID, CurrentDate)

                    ' Both are created once and reused; KV gets the day's contract id before the
                    ' first row is checked.
                    If KV Is Nothing Then KV = New KVItem(CompanyId, 0)
                    If Jobs Is Nothing Then Jobs = Job.ByCompany(CompanyId)

                    With KV
                        .KVID = dayToBook.KVItem

                        For Each dr As DataRow In dbDeviationRep.Rows

                            ' .CheckForLZ managt sowohl auf Companyebene aktivierten LZ wie auch die Überprüfung des entsprechenden Kollektivvertrages                               
                            Dim kvJob = Jobs.ById(DirectCast(dr(3), Integer))
                            ' CheckForLZ gets the end time placed on the start's date: a row from
                            ' 08:00 to 16:30 is checked as 08:00 to 16:30 of that day, while the
                            ' raw end value is what gets saved below.
                            Dim result = .CheckForLZ(Convert.ToDateTime(dr(1)).Date + Convert.ToDateTime(dr(1)).TimeOfDay, Convert.ToDateTime(dr(1)).Date + Convert.ToDateTime(dr(2)).TimeOfDay, kvJob.Bereitschaft, kvJob.Turnus1)

                            ' Status records whether the booking was made with edit rights or by
                            ' the user.
                            SetISTZeit_Manually(0, UserID, result.LZ50, result.LZ75, result.LZ100, result.SZ, Convert.ToDateTime(dr(1)), Convert.ToDateTime(dr(2)), DirectCast(dr(3), Integer), DirectCast(dr(6), Enums.GrundID),
                                                              If(prv_EditRights, CInt(Status.ISTZeitStatus.editOK_Chef), CInt(Status.ISTZeitStatus.editOK_User)), #1/1/1900#, #1/1/1900#)
                        Next

                    End With
                Catch ex As Exception
                    ' The error is shown and the method continues, so the night-shift refresh
                    ' still runs and collective booking goes on with the next day.
                    ShowMessage.Exception(ex, "Speichern der zyklischen Abweichung fehlgeschlagen.")
                End Try
            Else
                ' Turnus/Freizeitausgleich
                SetIstOnDay_ByTurnus(CompanyId, UserID, CurrentDate, Enums.GrundID.Anwesend, Status.ISTZeitStatus.autoOK_User)
            End If
        End If

        ' Runs after every booking path except Cancel, since any new actual time can change the
        ' night-shift break for that date.
        If Settings.Companys(CompanyId).NightshiftBreakIsZa Then
            RefreshNdBreakOnDate(CompanyId, UserID, CurrentDate)
        End If
    End Sub

    Private Function CheckIfISTZeit_OnDay(ByVal dCurrentDate As Date, ByVal dt As DataTable) As Boolean
        If dt.Rows.Count = 0 Then
            Return False
        End If

        For Each dr As DataRow In dt.Rows
            If Convert.ToDateTime(dr(8)).Date = dCurrentDate.Date Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Keeps the header clock current while the form is active.
    ''' </summary>
    Private Sub tTime_Tick(sender As Object, e As EventArgs) Handles tTime.Tick
        lblHeaderHinweis.Text = Now.ToString("d. MMMM yyyy, dddd - HH:mm:ss")
    End Sub

    Private Sub tscmdEditDay_Click(sender As Object, e As EventArgs) Handles tscmdEditDay.Click
        ' Opens the edit form for today regardless of the grid selection.
        OpenSubForm(Now.Date)
    End Sub

    Private Sub OpenSubForm(CurrentDate As Date)
        ' Den Verwaltungstermin des aktuellen Datums öffnen
        Dim fEdit As New frmZeitterminalEdit(UserID, CompanyId) With {
            .CompanyId = CompanyId,
            .Today = CurrentDate,
            .Username = Username
        }
        ' FormClosed is hooked before the child is shown so that closing it always unlocks and
        ' reloads this form.
        AddHandler DirectCast(fEdit, Form).FormClosed, AddressOf SubformClosed

        MDIParent.OpenMDIChild(fEdit)
        ' This form stays locked until SubformClosed unlocks it; SubForm makes Activated redirect
        ' focus meanwhile.
        Me.LockForm()
        SubForm = fEdit
    End Sub

    Private Sub SubformClosed(sender As Object, e As FormClosedEventArgs)
        ' The edit form can close after this form was already disposed, and then there is nothing
        ' to unlock or reload.
        If IsDisposed Then Exit Sub

        ' Formlock des übergeordneten Formulares aufheben
        Me.UnlockForm()

        ' Subform entfernen, damit keine neuen Fenster auf Aktivieren gezogen werden.
        SubForm = Nothing

        ' DG neu aufbauen und am Ende der Liste positionieren, um neu gebuchten Tage anzuzeigen
        ' Scrollbars anzeigen verhindern, da sonst ein Nachladen der Scrollbar im Rendering zu sehen ist.
        dgTerminal.ScrollBars = ScrollBars.None
        ' Scrollbars are switched off during the rebuild and restored afterwards so the grid does
        ' not visibly redraw them while rows are added.
        ReloadForm()
        dgTerminal.ScrollBars = ScrollBars.Both

        ' Brings this form back to front, which also restarts the clock through Activated.
        Activate()
    End Sub

    Private Sub tscmdRefresh_Click(sender As Object, e As EventArgs) Handles tscmdRefresh.Click
        ReloadForm()
    End Sub

    Private Sub tscmdMailNew_Click(sender As Object, e As EventArgs) Handles tscmdMailNew.Click
        NewMail(UserID)
    End Sub

    Private Sub tscmdMailArch_Click(sender As Object, e As EventArgs) Handles tscmdMailArch.Click
        mvPosteingang.ArchiveSelected()
    End Sub

    Private Sub tscmdMailDel_Click(sender As Object, e As EventArgs) Handles tscmdMailDel.Click
        mvPosteingang.DeleteSelected()
    End Sub

#Region "Postfach"
    Private Sub mvPosteingang_SelectedMailChanged(CurrentMail As Integer, TotalMails As Integer) Handles mvPosteingang.SelectedMailChanged
        tslblMailCount.Text = "Nachricht " & CurrentMail & " von " & TotalMails
    End Sub
#End Region

    Private Sub mickAutostart_Click(sender As Object, e As EventArgs) Handles mickAutostart.Click

    End Sub

    Private Sub mickAutostart_CheckedChanged(sender As Object, e As EventArgs) Handles mickAutostart.CheckedChanged
        ' Ignored while busy so that values applied by the constructor or a reload are not saved
        ' back as user choices.
        If IsBusy Then Exit Sub
        CurrentUser.Settings.Terminal.Autostart = mickAutostart.Checked
    End Sub

    Private Sub mickKW_Click(sender As Object, e As EventArgs) Handles mickKW.Click
    End Sub

    Private Sub mickKW_CheckedChanged(sender As Object, e As EventArgs) Handles mickKW.CheckedChanged
        ' Column visibility follows the checkbox even while busy; only saving the choice waits
        ' until the form is idle.
        cKW.Visible = mickKW.Checked
        If IsBusy Then Exit Sub
        CurrentUser.Settings.Terminal.KWVisible = mickKW.Checked
    End Sub

    Private Sub mickDay_Click(sender As Object, e As EventArgs) Handles mickDay.Click

    End Sub

    Private Sub mickDay_CheckedChanged(sender As Object, e As EventArgs) Handles mickDay.CheckedChanged
        cDay.Visible = mickDay.Checked

        If IsBusy Then Exit Sub
        CurrentUser.Settings.Terminal.DayVisible = mickDay.Checked
    End Sub

    Private Sub mickAutoMailReadOnOpen_Click(sender As Object, e As EventArgs) Handles mickAutoMailReadOnOpen.Click

    End Sub

    Private Sub mickAutoMailReadOnOpen_CheckedChanged(sender As Object, e As EventArgs) Handles mickAutoMailReadOnOpen.CheckedChanged
        ' Uses ATFormReloading, which the IsBusy setter keeps in step with the busy state.
        If ATFormReloading Then Exit Sub

        CurrentUser.Settings.Mail.AutoMailReadOnOpen = mickAutoMailReadOnOpen.Checked
    End Sub

    Private Sub tscmdAcceptDays_Click(sender As Object, e As EventArgs) Handles tscmdAcceptDays.Click
        ' An empty list means no row currently shows an OK button.
        If Not CollectiveBookDays.Any Then
            Information("Es gibt keine Tage, die bestätigt werden könnten.")
            Exit Sub
        End If

        ' Es werden nur 7 Tage angezeigt, in einer Liste, aber nicht mehr als nötig
        Dim dayList As List(Of GetZeitterminalV2Result) = CollectiveBookDays.Take(7).ToList
        ' The first seven collected days in grid order are listed and booked; any further days
        ' stay open for the next run.
        Dim result As DialogResult = Question("Folgende Tage werden bestätigt (maximal 7 gleichzeitig):" & Environment.NewLine & Environment.NewLine &
                                              String.Join(Environment.NewLine, dayList.Select(Function(s) $"{s.Tagesdatum:dd.MM.yyyy}")),
                                              "Wollen Sie fortfahren?", MessageButtons.OKCancel, MessageDefaultButton.Button1)

        If result = DialogResult.Cancel Then Exit Sub

        Try
            Using New WaitCursor
                ' Busy state keeps grid and toolbar disabled while the days are booked one after
                ' another.
                IsBusy = True

                ' Animationstext aktivieren
                AnimationControls.AttachTo(Me)
                AnimationControls.SetText(Me, "Wird gespeichert...")

                ' Jeden Tag bestätigen
                dayList.ForEach(Sub(d) BookDay(d))

                ' Reloading rebuilds CollectiveBookDays, so booked days drop out and the next
                ' press offers the following ones.
                ReloadForm()
            End Using
        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler beim Bestätigen mehrerer Tage im Zeitterminal.")
        Finally
            ' Animation and busy state are cleared even if a booking throws.
            AnimationControls.RemoveFrom(Me)
            IsBusy = False
        End Try
    End Sub
End Class
