' Holds the per-cell paint state and the sum-row model of the duty-roster grid, and handles the
' grid's context menu, the sum-row filter popup, CSV export, keyboard shortcuts, zoom and
' presentation mode. Cell state lives in CellSettings objects. The context menu reads them,
' together with the current user's per-employee rights, to decide which absence and deviation
' entries to offer. SumItem objects are bound to the filter grid, and changing their Filtered or
' Empty flag shows or hides their bound roster row at once, after which the roster height is
' recalculated. In presentation mode a timer fills a progress bar, then recomputes the start date,
' checks for updates and restarts itself.
Imports System.ComponentModel
Imports Base.Constants
Imports Base.Database
Imports Base.ShowMessage
Imports Base.Extensions
Imports Chronos.Absences
Imports Chronos.Query.Dienstplan
Imports Chronos.Query.Firma
Imports Chronos.Query.Terminal
Imports Chronos.TimePlanner.Data
Imports Chronos.TimeWalker

Partial Public Class frmDienstplanV2
    Inherits ATFormEx

#Region "Embedded Types"

    ''' <summary>
    ''' Paint and content state for one roster cell. The context menu reads its absence, deviation
    ''' and status fields to choose its entries.
    ''' </summary>
    Public Class CellSettings
        Friend IsSchoolvacation As Boolean
        <Flags>
        Public Enum CellPaintTypes
            ''' <summary>
            ''' The flag values combine bitwise: Full is 1 Or 2 = 3, and Bottom (4) can be added to
            ''' either half.
            ''' </summary>
            Empty = 0
            FirstHalf = 1
            SecondHalf = 2
            Full = FirstHalf Or SecondHalf
            Bottom = 4
        End Enum

        Public Enum DeviationTypes
            None
            Once
            Repeating
        End Enum

        Public Enum RowTypes
            [Default]
            FuncSum
            JobSum
        End Enum

        Friend CellPaintType As CellPaintTypes
        ''' <summary>
        ''' Kept apart from CellPaintType so that a turnus under a half-day absence still knows
        ''' which half to draw once the absence is removed.
        ''' </summary>
        Friend CellPaintTypeOriginalTurnus As CellPaintTypes 'Muss merken, falls es einen Turnus unter der Abwesenheit gibt, diesen weiterzumalen, da beim Löschen einer halbe-Tages-Abw der Turnus nicht weiß, welche Hälfte er zeichnen muß
        Friend JobID As Integer 'ID des Jobs: wird bei Einfacher Tätigkeit mituntersucht, ob Inhalt eines Arbeitsdesigns, dessen Farbwert in die Zelle soll
        Friend ForceJobColor As Boolean 'Falls ein Turnus eine Id <> 0 besitzt und die Farben im Turnus noch nicht aktualisiert sind, soll er aber bereits entsprechend gemalt werden, forciert das trotzdem, durch Ignorieren von der Farbe im Object und direktem Zugriff auf Arbeitsdesign
        Friend JobName_L As String = String.Empty
        Friend JobName_R As String = String.Empty
        Friend ClearColor As Color = Color.White 'Farbe, um die Zelle neu zu zeichnen, falls z.B. gleichzeitig ein Nachtdienst beendet und ein Normalschichtdienst gestartet wird
        ''' <summary>
        ''' Stores the job colour with the background alpha already applied by the setter.
        ''' </summary>
        Private prv_JobColor As Color

        Friend Property JobColor As Color
            Get
                ' A night-service cell always reports plain opaque blue here, ignoring both the
                ' stored job colour and the background alpha.
                If prv_IsNachtdienst Then
                    Return Color.Blue
                End If

                Return prv_JobColor
            End Get
            Set(value As Color)
                ' The alpha is taken from the current AlphaBackground at assignment time, so
                ' changing AlphaBackground later does not recolour a value already stored.
                prv_JobColor = Color.FromArgb(prv_AlphaBackground, value)
            End Set
        End Property

        Private prv_IsNachtdienst As Boolean
        Friend Property IsNachtdienst As Boolean
            Get
                Return prv_IsNachtdienst
            End Get
            Set(value As Boolean)
                ' Any assignment, true or false, switches the paint type to Bottom, overwriting
                ' whatever half or full type was set before.
                CellPaintType = CellPaintTypes.Bottom
                prv_IsNachtdienst = value
            End Set
        End Property

        Friend DeviationHourType As DeviationTypes
        Friend DeviationType As DeviationTypes 'Einmalige (1) oder Dauerabweichung (2)
        Friend CurrentAbsence As AbsenceItem
        Friend CurrentDevRep As DevRepItem

        Friend DeviationOrAbsenceId As Integer 'Id einer Abwesenheit, Id einer Abweichung oder 0, wenn gar keine (entspricht einfach einem Turnus)

        Friend RowType As RowTypes
        Friend GrundId As Enums.GrundID
        Friend AbwStatus As AbsenceState

        ''' <summary>
        ''' Returns the description text of the GrundId enum value through the GetEnumDescription
        ''' extension.
        ''' </summary>
        Friend Function AbwName() As String
            Return GrundId.GetEnumDescription
        End Function

        Public Sub New()
        End Sub

        Public Sub New(NewPaintType As CellPaintTypes)
            CellPaintType = NewPaintType
        End Sub

        ''' <summary>
        ''' Writes the alpha field directly, so this constructor does not get the 0 to 255 range
        ''' check that the AlphaBackground setter performs.
        ''' </summary>
        Public Sub New(Type As CellPaintTypes, Alpha As Integer)
            prv_AlphaBackground = Alpha
            CellPaintType = Type
        End Sub

        Dim prv_Color As Color
        Friend Property Color As Color
            Get
                ' Checked in order: night service wins, then ForceJobColor falls through to
                ' JobColor, and only otherwise is the stored cell colour returned. Unlike
                ' JobColor, the night-service blue keeps the background alpha here.
                If IsNachtdienst Then
                    Return Color.FromArgb(prv_AlphaBackground, Color.Blue)
                ElseIf ForceJobColor Then
                    Return JobColor
                Else
                    Return prv_Color
                End If

            End Get
            Set(value As Color)
                ' Applies the background alpha as it is at the moment of assignment, for example
                ' alpha 128 with Red stores a half-transparent red.
                prv_Color = Color.FromArgb(prv_AlphaBackground, value)
            End Set
        End Property
        Friend Property ForeColor As Color = Color.Black

        Dim prv_AlphaBackground As Integer = 255
        Friend Property AlphaBackground As Integer
            Get
                Return prv_AlphaBackground
            End Get
            Set(value As Integer)
                ' Values outside 0 to 255 are rejected with an ArgumentOutOfRangeException,
                ' because Color.FromArgb would fail later with such an alpha.
                If value > 255 Or value < 0 Then Throw New ArgumentOutOfRangeException("PaintAlpha", value, "Muss zwischen 0 und 255 liegen.")
                prv_AlphaBackground = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' One sum row (function or job sum) shown in the filter grid. It tracks its bound roster row
    ''' and the minimum staffing that row is compared against.
    ''' </summary>
    Private Class SumItem
        Public Property ID As Integer
        Public Property Name As String
        Public ReadOnly Property NameFormatted As String
            Get
                ' Job sums get a "[T] " prefix so they can be told apart from function sums in the
                ' filter list. Default rows yield an empty name.
                Select Case RowType
                    Case CellSettings.RowTypes.JobSum
                        Return "[T] " & Name
                    Case CellSettings.RowTypes.FuncSum
                        Return Name
                    Case Else
                        Return String.Empty
                End Select
            End Get
        End Property
        Public Property BoundDataGridRow As DataGridViewRow
        Public Property RowType As CellSettings.RowTypes

        Private prv_Filtered As Boolean = True
        Public Property Filtered As Boolean
            Get
                Return prv_Filtered
            End Get
            Set(value As Boolean)
                prv_Filtered = value
                ' Visibility is pushed to the bound roster row on every change, so the row's
                ' visibility always matches the Visible rule below.
                If BoundDataGridRow IsNot Nothing Then BoundDataGridRow.Visible = Visible
            End Set
        End Property

        Private prv_Empty As Boolean = True
        Public Property Empty As Boolean
            Get
                Return prv_Empty
            End Get
            Set(value As Boolean)
                prv_Empty = value
                ' Same as for Filtered: an empty sum row is hidden no matter what the filter says.
                If BoundDataGridRow IsNot Nothing Then BoundDataGridRow.Visible = Visible
            End Set
        End Property

        Public ReadOnly Property Visible As Boolean
            Get
                ' A row is shown only when it has content and the user has not filtered it out.
                Return Not Empty AndAlso Filtered
            End Get
        End Property

        Public ReadOnly Property MinAnzMode As MinAnzMode

        ''' <summary>
        ''' Minimum counts per hour for advanced mode: the key is the hour and the list holds one
        ''' value per weekday, Monday first. It stays Nothing in the other modes or when no advanced
        ''' text is given.
        ''' </summary>
        Private ReadOnly Data As Dictionary(Of Integer, List(Of Integer))
        Private ReadOnly MinAnz As Integer

        Public Sub New(id As Integer, name As String, minAnz As Integer, minAnzAdv As String, mode As MinAnzMode, sumType As CellSettings.RowTypes)
            Me.ID = id
            Me.Name = name
            MinAnzMode = mode
            Me.RowType = sumType

            ' Simple and Personaldata modes take the single number. Advanced mode parses the
            ' multi-line text instead and leaves MinAnz at 0.
            Select Case mode
                Case MinAnzMode.Simple, MinAnzMode.Personaldata
                    Me.MinAnz = minAnz
                Case MinAnzMode.Advanced
                    If minAnzAdv <> String.Empty Then
                        Data = New Dictionary(Of Integer, List(Of Integer))
                        ' Each line is expected as "hour;Mo;Tu;We;Th;Fr;Sa;Su", for example
                        ' "8;2;2;2;2;2;1;0".
                        Dim lines As String() = Split(minAnzAdv, Environment.NewLine)

                        For Each line In lines
                            Dim parts As String() = line.Split(";"c)
                            Dim list As List(Of Integer) = Nothing

                            For Each part In parts
                                ' The first part of each line is the hour, so it only triggers
                                ' creation of the list and is not added to it. Every later part is
                                ' converted to Integer.
                                If list Is Nothing Then
                                    list = New List(Of Integer)
                                Else
                                    list.Add(CType(part, Integer))
                                End If
                            Next
                            ' The hour text gets ":00" appended and is parsed as a time span, so
                            ' "8" becomes 8:00 and key 8. For the sample line the list is
                            ' 2,2,2,2,2,1,0. A repeated hour throws, because Dictionary.Add
                            ' rejects duplicate keys.
                            Data.Add(TimeSpan.Parse(parts(0) & ":00").Hours, list)
                        Next
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Returns the minimum staffing for the slot that starts at the given date and time,
        ''' according to the mode chosen in the constructor.
        ''' </summary>
        Public Function GetMinAnz([date] As DateTime) As Integer
            Select Case MinAnzMode
                Case MinAnzMode.Simple
                    Return MinAnz
                Case MinAnzMode.Advanced
                    ' DayOfWeek counts Sunday as 0. Mapping 0 to 7 and then subtracting 1 gives
                    ' Monday 0 through Sunday 6, matching the column order of the parsed lines. A
                    ' Sunday therefore reads index 6.
                    Dim day As Integer = [date].DayOfWeek
                    If day = 0 Then day = 7
                    day -= 1

                    If Data IsNot Nothing AndAlso Data.ContainsKey([date].Hour) Then
                        ' Only the hour of the date is used, so 08:30 and 08:00 both read the row
                        ' for hour 8.
                        Return Data([date].Hour)(day)
                    Else
                        Return -1 'Wird später umgewandelt in Spaltenanzahl * Zeilenanzahl
                    End If
                Case MinAnzMode.Personaldata
                    ' In Personaldata mode the result is at least 1, so a stored 0 or negative
                    ' value still requires one person.
                    Return Math.Max(1, MinAnz)
                Case Else
                    Return 0
            End Select
        End Function

    End Class

    Partial Friend Class ColumnHeaderInfo
        ''' <summary>
        ''' Links one date column of the grid to the label and the text box shown in its header.
        ''' </summary>
        Public Label As Label
        Public DataTextbox As DataTextbox
        Public DateTime As DateTime
    End Class

#End Region

#Region "DataGridView Properties"

#Region "DataGridView ContextMenu"

    Private Sub cmDatagrid_Opening(sender As Object, e As CancelEventArgs) Handles cmDatagrid.Opening
        ' The menu is cancelled up front so that every early exit below suppresses it. Only the
        ' last statement of the method lets it open.
        e.Cancel = True 'True wäre das nicht mehr anzeigen
        If DienstplanDisplay.IsDisplayMode Then Exit Sub
        If dgDienstplan.CurrentCell Is Nothing Then Exit Sub
        ' Columns before AutoTablesBeginn are fixed info columns and get no context menu.
        If dgDienstplan.CurrentCell.ColumnIndex < enDG.AutoTablesBeginn Then Exit Sub

        Dim CurrentEmployeeNo = DirectCast(dgDienstplan.CurrentRow.Cells(enDG.mID).Value, Integer)
        ' Rows without a positive employee id, such as sum rows, get no menu.
        If CurrentEmployeeNo <= 0 Then Exit Sub

        miMAInfo.Text = DirectCast(dgDienstplan.CurrentRow.Cells(enDG.Name).Value, String) & " verwalten..."

        'Ausgewählte Zelle: Zeittyp ermitteln
        Dim currentCellSettings As CellSettings = CS(dgDienstplan.CurrentCell.RowIndex)(dgDienstplan.CurrentCell.ColumnIndex)

#Region "Determine available ContextMenuItems"
        Dim IsPlannedByUser As Boolean
#Region "Menu-Available Berechnung vorziehen"

        ' Each flag below is a separate per-employee right of the current user for the employee in
        ' the clicked row.
        Dim AllowViewPersonaldata As Boolean = CurrentUser.Rights.HasRightForUser(2, CurrentEmployeeNo)
        Dim AllowEditPersonaldata As Boolean = CurrentUser.Rights.HasRightForUser(3, CurrentEmployeeNo)
        Dim AllowViewPlandata As Boolean = CurrentUser.Rights.HasRightForUser(5, CurrentEmployeeNo)
        Dim AllowEditPlandata As Boolean = CurrentUser.Rights.HasRightForUser(6, CurrentEmployeeNo)
        Dim AllowAddIrregular As Boolean = CurrentUser.Rights.HasRightForUser(41, CurrentEmployeeNo)
        Dim AllowDays As Boolean = CurrentUser.Rights.HasRightForUser(21, CurrentEmployeeNo)

        ' A user opening the menu on their own row gets extra entries even without the
        ' corresponding rights.
        IsPlannedByUser = UserID = CurrentEmployeeNo

#End Region

        ' Availability is decided per menu entry by its name. Entries without their own case fall
        ' to Case Else and are shown only with AllowDays.
        For Each entry As ToolStripItem In cmDatagrid.Items
            Select Case entry.Name
                ' The employee entry keeps its current availability; only its text is set above.
                Case miMAInfo.Name

                Case miNoEditRights.Name
                    ' This entry appears only when none of the other rights apply, as a hint that
                    ' nothing can be edited.
                    entry.Available = Not AllowDays AndAlso Not AllowViewPersonaldata AndAlso Not AllowViewPlandata AndAlso Not IsPlannedByUser
                Case miNewVacFromCells.Name
                    entry.Available = (AllowDays OrElse AllowViewPlandata) OrElse IsPlannedByUser
                Case miEditVac.Name
                    If currentCellSettings.CurrentAbsence Is Nothing Then
                        entry.Available = False
                    Else
                        entry.Available = (AllowDays OrElse AllowViewPersonaldata) OrElse IsPlannedByUser

                        ' Absences that are confirmed by the boss, booked, or awaiting a user
                        ' delete request additionally need the edit right for personal data.
                        Select Case currentCellSettings.AbwStatus
                            Case Chronos.Absences.AbsenceState.ChefBestaetigt, Chronos.Absences.AbsenceState.UserDelRequest, Chronos.Absences.AbsenceState.Gebucht
                                entry.Available = entry.Available AndAlso AllowEditPersonaldata
                        End Select

                        entry.Text = String.Format("Ausgewählte Abwesenheit '{0}' bearbeiten...", currentCellSettings.CurrentAbsence.AbsenceReasonID)
                    End If
                Case miDelVac.Name
                    If currentCellSettings.CurrentAbsence Is Nothing Then
                        entry.Available = False
                    Else
                        entry.Available = (AllowDays OrElse AllowViewPersonaldata) OrElse IsPlannedByUser

                        Select Case currentCellSettings.AbwStatus
                            Case Chronos.Absences.AbsenceState.ChefBestaetigt, Chronos.Absences.AbsenceState.UserDelRequest, Chronos.Absences.AbsenceState.Gebucht
                                entry.Available = entry.Available AndAlso AllowEditPersonaldata
                        End Select

                        entry.Text = "Ausgewählte Abwesenheit '" & currentCellSettings.CurrentAbsence.AbsenceReasonID.ToString & "' löschen"
                    End If
                Case miPlanVac.Name
                    entry.Available = AllowDays OrElse IsPlannedByUser
                Case miPlanTurAbw.Name
                    ' With a one-time deviation in the cell, the entry switches to editing and
                    ' needs the plan-edit right. Otherwise it offers creation under the weaker
                    ' view rule.
                    If currentCellSettings.DeviationType = CellSettings.DeviationTypes.Once Then
                        entry.Available = (AllowDays OrElse AllowViewPlandata OrElse IsPlannedByUser) AndAlso AllowEditPlandata
                        entry.Text = "Turnusabweichung bearbeiten..."
                    Else
                        entry.Available = (AllowDays OrElse AllowViewPlandata) OrElse IsPlannedByUser
                        entry.Text = "Turnusabweichung erstellen..."
                    End If
                Case miDelTurAbw.Name
                    ' Deleting is offered only when a one-time deviation actually exists in the
                    ' cell.
                    If currentCellSettings.DeviationType = CellSettings.DeviationTypes.Once Then
                        entry.Available = (AllowDays OrElse AllowViewPlandata OrElse IsPlannedByUser) AndAlso AllowEditPlandata
                        entry.Text = "Turnusabweichung löschen"
                    Else
                        entry.Available = False
                    End If
                Case miPlanZylTurAbw.Name
                    ' Same pattern as the one-time deviation, applied to repeating (cyclic)
                    ' deviations.
                    If currentCellSettings.DeviationType = CellSettings.DeviationTypes.Repeating Then
                        entry.Available = (AllowDays OrElse AllowViewPlandata OrElse IsPlannedByUser) AndAlso AllowEditPlandata
                        entry.Text = "Zyklische Turnusabweichung bearbeiten..."
                    Else
                        entry.Available = (AllowDays OrElse AllowViewPlandata) OrElse IsPlannedByUser
                        entry.Text = "Zyklische Turnusabweichung erstellen..."
                    End If
                Case miDelZylTurAbw.Name
                    If currentCellSettings.DeviationType = CellSettings.DeviationTypes.Repeating Then
                        entry.Available = (AllowDays OrElse AllowViewPlandata OrElse IsPlannedByUser) AndAlso AllowEditPlandata
                        entry.Text = "Zyklische Turnusabweichung löschen"
                    Else
                        entry.Available = False
                    End If

                Case miSetNachtdienst.Name
                    entry.Available = AllowDays OrElse AllowAddIrregular 'Gesamtplaner

                Case miEditFees.Name
                    ' AndAlso binds tighter than OrElse here, so this reads AllowDays OrElse
                    ' (IsPlannedByUser AndAlso AllowFeeEdit).
                    entry.Available = AllowDays OrElse IsPlannedByUser AndAlso CurrentUser.AllowFeeEdit

                Case Else
                    entry.Available = AllowDays

            End Select
        Next

        ' The group separators are set after the loop because they depend on the availability the
        ' loop just assigned. Each one shows only if at least one entry of its group is visible.
        miSplitAbsence.Available = miNewVacFromCells.Available OrElse miEditVac.Available OrElse miDelVac.Available
        miSplitDevOnce.Available = miPlanTurAbw.Available OrElse miDelTurAbw.Available
        miSplitDevRep.Available = miPlanZylTurAbw.Available OrElse miDelZylTurAbw.Available
#End Region

        e.Cancel = False
    End Sub

#End Region

#Region "DataGridView SumFilter"

    Private Sub cmdSumFilterItems_Click(sender As Object, e As EventArgs) Handles cmdSumFilterItems.Click
        ' The button toggles the filter popup. BringToFront keeps it above the roster grid it
        ' overlaps.
        dgSumFilter.Visible = Not dgSumFilter.Visible
        dgSumFilter.BringToFront()

        If dgSumFilter.Visible Then
            ' Converts the point just inside the button's lower-left corner to screen coordinates
            ' and then to form coordinates, so the popup opens directly below the button.
            Dim location As Point = cmdSumFilterItems.PointToScreen(New Point(1, cmdSumFilterItems.Height - 1))
            Dim formpointrelativeposition As Point = Me.PointToClient(location)

            dgSumFilter.Location = formpointrelativeposition
            dgSumFilter.Focus()
        End If
    End Sub

    Private Sub dgSumFilter_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgSumFilter.CellClick
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 Then
            Select Case e.ColumnIndex
                Case cSumText.Index
                    Dim sumItem As SumItem = DirectCast(dgSumFilter.Rows(e.RowIndex).DataBoundItem, SumItem)
                    ' Flipping Filtered updates the bound roster row's visibility in the SumItem
                    ' setter. The roster height is then recalculated for the changed number of
                    ' visible rows.
                    sumItem.Filtered = Not sumItem.Filtered
                    ResizeDienstplanHeight()
            End Select
        End If
    End Sub

    Private Sub dgSumFilter_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgSumFilter.CurrentCellDirtyStateChanged
        ' Commits the edit at once, so a checkbox change takes effect without the user leaving the
        ' cell.
        dgSumFilter.CommitEdit(DataGridViewDataErrorContexts.Commit)
        ResizeDienstplanHeight()
    End Sub

#End Region

#Region "DataGridView contains other Controls"

    Private Sub miExportCSV_Click(sender As Object, e As EventArgs) Handles miExportCSV.Click
        ' Without loaded week data there is nothing to export, so the user is asked to refresh
        ' first.
        If cData Is Nothing Then
            ShowMessage.Information("Die Daten der Woche wurden nicht ordnungsgemäß geladen." & Environment.NewLine & Environment.NewLine &
                 "Bitte aktualisieren Sie den Dienstplan und versuchen es erneut.")
            Exit Sub
        End If
        Dim delimiter As String = ";"

        Try
            miExportCSV.Enabled = False

            Dim CompleteFileData As String = String.Empty
            ' The title line starts with the week label, followed by quoted column headers for
            ' name, function and the seven weekdays.
            Dim TitleLine As String = lblKW.Text & Environment.NewLine & String.Join(delimiter, """Name""", """Funktion""", """Mo""", """Di""", """Mi""", """Do""", """Fr""", """Sa""", """So""") & Environment.NewLine

            For Each member In cData.Members
                Dim CurrentDay As Date = StartDate
                Dim EmployeeLine As String = String.Empty

                ' The employee's name and function come from the member list table. Unknown ids
                ' produce a placeholder name and "unbekannt" as the function.
                Dim Users As DataRow() = dtMemberList.Select("Id = " & member.UID)
                If Users.Count > 0 Then
                    EmployeeLine = Users(0).Item("Vorname").ToString & " " & Users(0).Item("Nachname").ToString & delimiter & Users(0).Item("Funktion").ToString
                Else
                    EmployeeLine = "Mitarbeiter " & member.UID & delimiter & "unbekannt"
                End If

                ' One quoted field is added per day from StartDate to EndDate inclusive.
                While CurrentDay <= EndDate
                    Dim DayLine As String = String.Empty

                    Dim HasDevOnce As Boolean = member.HasDevOnceOnDay(CurrentDay)
                    Dim HasAbsence As Boolean = member.HasAbsenceOnDay(CurrentDay)
                    Dim HasDevRep As Boolean = member.HasDevRepOnDay(CurrentDay)
                    Dim HasTurnus As Boolean = member.HasTurnusOnDay(CurrentDay)

                    ' Only one source fills a day, in this priority: one-time deviation, holiday,
                    ' absence, repeating deviation, turnus. A holiday therefore hides an absence
                    ' on the same day, but not a one-time deviation.
                    If HasDevOnce Then
                        For Each dev In member.Deviations
                            If dev.Day = CurrentDay Then
                                ' Several intervals on one day are joined by line breaks inside
                                ' the same quoted field, for example "08:00 - 12:00" and "14:00 -
                                ' 18:00" in one cell.
                                If DayLine <> String.Empty Then DayLine &= Environment.NewLine
                                DayLine &= dev.Begin.ToString("HH:mm") & " - " & dev.End.ToString("HH:mm")
                            End If
                        Next
                    ElseIf CurrentDay.IsFeiertag Then
                        DayLine = CurrentDay.GetFeiertag
                    ElseIf HasAbsence Then
                        'Mehrere Abwesenheiten an einem Tag sind möglich: die zuletzt beginnende wird angezeigt
                        Dim pdSum As AbsenceItem = Nothing

                        For Each pd In member.Absences
                            If CurrentDay.Between(pd.Begin, pd.End) Then
                                ' When several absences cover the day, the loop keeps the one with
                                ' the latest Begin. For equal Begin values the first one found
                                ' stays.
                                If pdSum Is Nothing OrElse pdSum.Begin < pd.Begin Then pdSum = pd 'Holt die letzte Abwesenheit raus
                            End If
                        Next

                        If pdSum IsNot Nothing Then DayLine = pdSum.AbsenceReasonID.GetEnumDescription
                    ElseIf HasDevRep Then
                        For Each dev In member.RepDeviations
                            If dev.IsOnDate(CurrentDay) Then
                                If DayLine <> String.Empty Then DayLine &= Environment.NewLine
                                DayLine &= dev(CurrentDay).ToString("HH:mm") & " - " & dev.End(CurrentDay).ToString("HH:mm")
                            End If
                        Next
                    ElseIf HasTurnus Then
                        For Each kv In member.Turnus
                            If kv.Day = CurrentDay Then
                                If DayLine <> String.Empty Then DayLine &= Environment.NewLine
                                DayLine &= kv.Begin.ToString("HH:mm") & " - " & kv.End.ToString("HH:mm")
                            End If
                        Next
                    End If

                    ' The name and function are always filled, so every day field is preceded by
                    ' the delimiter.
                    If EmployeeLine <> String.Empty Then EmployeeLine &= delimiter

                    EmployeeLine &= """" & DayLine & """"
                    CurrentDay = CurrentDay.AddDays(1)
                End While

                ' The title line is written only before the first employee, and later employees
                ' are separated by a line break. With no members the file ends up empty.
                If CompleteFileData = String.Empty Then
                    CompleteFileData &= TitleLine
                Else
                    CompleteFileData &= Environment.NewLine
                End If

                CompleteFileData &= EmployeeLine
            Next

            ' The file goes into a subfolder of the user's temp directory, which is created on
            ' first use.
            Dim ExportDir As String = IO.Path.Combine(IO.Path.GetTempPath, "ApoTimer\Export")
            If Not IO.Directory.Exists(ExportDir) Then IO.Directory.CreateDirectory(ExportDir)
            Dim FileName As String = IO.Path.Combine(ExportDir, "Dienstplan " & lblKW.Text & ".csv")

            Try
                IO.File.WriteAllText(FileName, CompleteFileData, System.Text.Encoding.UTF8)
                ' Opens the CSV with the program that Windows associates with the extension.
                Process.Start(FileName)
            Catch ex As Exception
                ' Failures in writing or opening the file are reported as plain information. Other
                ' errors reach the outer handler.
                ShowMessage.Information("Exportdatei kann nicht erstellt werden: " & ex.Message, Base.MessageImage.Information)
            End Try
        Catch ex As Exception
            ShowMessage.Exception(ex, "Fehler beim Exportieren des Dienstplans.")
        Finally
            ' The menu entry is disabled during export to prevent a second run and is re-enabled
            ' even if the export fails.
            miExportCSV.Enabled = True
        End Try
    End Sub

    Private Sub frmDienstplanV2_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Keys are ignored while the form is reloading.
        If ATFormReloading Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F9
                ' F9, F10 and F12 act only in presentation mode. A key is marked handled only when
                ' it actually did something, so it passes on otherwise.
                If PresentationMode Then
                    ShowTouchButtons = Not ShowTouchButtons

                    e.SuppressKeyPress = True
                    e.Handled = True
                End If
            Case Keys.F10
                If PresentationMode Then
                    ShowPresentationModeReloadIndicators = Not ShowPresentationModeReloadIndicators

                    e.SuppressKeyPress = True
                    e.Handled = True
                End If
            Case Keys.F11
                ' F11 counts as handled only when the module licence allows the toggle.
                If TogglePlannerDisplay() Then
                    e.SuppressKeyPress = True
                    e.Handled = True
                End If

            Case Keys.F12
                If PresentationMode Then
                    AutoSizeFormToGrid()

                    e.SuppressKeyPress = True
                    e.Handled = True
                End If
            Case Keys.Add
                If e.Control Then
                    ' Ctrl+Shift changes zoom in steps of 0.01, for example 1.00 to 1.01. Plain
                    ' Ctrl uses the helper's own zoom steps.
                    If e.Shift Then
                        ZoomHelper.Zoom += 0.01F
                    Else
                        ZoomHelper.ZoomIn()
                    End If

                    e.SuppressKeyPress = True
                    e.Handled = True
                End If
            Case Keys.Subtract
                If e.Control Then
                    If e.Shift Then
                        ZoomHelper.Zoom -= 0.01F
                    Else
                        ZoomHelper.ZoomOut()
                    End If

                    e.SuppressKeyPress = True
                    e.Handled = True
                End If
            Case Keys.NumPad0
                If e.Control Then
                    ZoomHelper.ZoomReset()

                    e.SuppressKeyPress = True
                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Toggles presentation mode only if the company's modules include the planner display.
    ''' Otherwise it shows a licence message. The return value tells whether the toggle happened.
    ''' </summary>
    Private Function TogglePlannerDisplay() As Boolean
        If GetModules(Database.CompanyID).PlannerDisplay Then
            PresentationMode = Not PresentationMode
            Return True
        Else
            ShowMessage.LicenseMissing("Dienstplan-Anzeige")
            Return False
        End If
    End Function

    Private Sub AutoSizeFormToGrid()
        If PresentationMode Then
            ' Starts from the grid's preferred size, then trims the grid width to the right edge
            ' of the last column's header cell (row index -1 is the header row).
            PresentationSize = dgDienstplan.GetPreferredSize(New Size(0, 0))

            'Finde die x-Koordinate, bei der die terminalzeit (quasi die letzte Spalte) aufhört und passe darauf die Breite an
            dgDienstplan.Width = dgDienstplan.GetCellDisplayRectangle(dgDienstplan.ColumnCount - 1, -1, True).Right

            ' Adds a 5-pixel width margin, plus the header height with 3 pixels and the footer
            ' height only when the footer is visible.
            PresentationSize += New Size(5, (tlpPresentationModeHeader.Height + 3) + (If(ssPresentationsFooter.Visible, ssPresentationsFooter.Height, 0)))
            Size = PresentationSize
        End If
    End Sub

    ''' <summary>
    ''' Row heights are adjusted first, then header labels at the new zoom, and only then is the
    ''' form fitted to the resized grid.
    ''' </summary>
    Private Sub ZoomHelper_ZoomChanged(sender As Object, e As DataGridZoomHelper.ZoomEventArgs) Handles ZoomHelper.ZoomChanged
        ResizeDienstplanHeight()
        ResizeHeaderLabels(e.Zoom)
        AutoSizeFormToGrid()

        If Not PresentationMode Then
            ' The zoom is remembered as a percentage only outside presentation mode, for example
            ' 1.25 is stored as 125.
            LastZoomDefaultMode = CInt(e.Zoom * 100)
        End If
    End Sub

    Friend Property PlannerDisplay_UnitOffset As Integer

    ''' <summary>
    ''' Each tick advances the progress bar. When it is full, the timer stops, the view is reloaded,
    ''' and the bar is reset before the timer restarts, so a slow reload cannot trigger overlapping
    ''' reloads.
    ''' </summary>
    Private Sub tReloadForm_Tick(sender As Object, e As EventArgs) Handles tReloadForm.Tick
        tspbReloadForm.PerformStep()
        If tspbReloadForm.Value = tspbReloadForm.Maximum Then
            tReloadForm.Stop()

            ' For the hour unit the offset is added in days to the start of the current week. For
            ' the day unit it is added in months to the start of the current month, so offset 1
            ' shows next month.
            Select Case CType(cbUnit.SelectedIndex, enUnit)
                Case enUnit.Hour
                    SetStartDate(Now.ToStartOfWeek.AddDays(PlannerDisplay_UnitOffset))
                Case enUnit.Day
                    SetStartDate(Now.ToStartOfMonth.AddMonths(PlannerDisplay_UnitOffset))
            End Select

            DienstplanDisplay.Anzeige.CheckForUpdate()

            dgDienstplan.ClearSelection()

            tspbReloadForm.Value = 0
            tReloadForm.Start()
        End If
    End Sub

    Private Sub ssPresentationsFooter_SizeChanged(sender As Object, e As EventArgs) Handles ssPresentationsFooter.SizeChanged
        ResizePresentationFooter()
    End Sub

    Private Sub ResizePresentationFooter()
        ' Keeps the progress bar 25 pixels narrower than the form.
        tspbReloadForm.Size = New Size(Width - 25, tspbReloadForm.Height)
    End Sub

    Private Sub miDeactivatePlannerDisplay_Click(sender As Object, e As EventArgs) Handles miDeactivatePlannerDisplay.Click
        If PresentationMode Then PresentationMode = Not PresentationMode
    End Sub

    Private Sub miToggleRefreshProgressbar_Click(sender As Object, e As EventArgs) Handles miToggleRefreshProgressbar.Click
        If PresentationMode Then ShowPresentationModeReloadIndicators = Not ShowPresentationModeReloadIndicators
    End Sub

    Private Sub miAutoResizePlannerDisplay_Click(sender As Object, e As EventArgs) Handles miAutoResizePlannerDisplay.Click
        If PresentationMode Then AutoSizeFormToGrid()
    End Sub

    Private Sub miToggleTouchButtons_Click(sender As Object, e As EventArgs) Handles miToggleTouchButtons.Click
        If PresentationMode Then ShowTouchButtons = Not ShowTouchButtons
    End Sub

    Private Sub tscmdActivatePlannerDisplay_Click(sender As Object, e As EventArgs) Handles tscmdActivatePlannerDisplay.Click
        ' The button is disabled while the toggle runs, to ignore repeated clicks during the mode
        ' switch.
        tscmdActivatePlannerDisplay.Enabled = False

        TogglePlannerDisplay()

        tscmdActivatePlannerDisplay.Enabled = True
    End Sub

    Private Sub miZoomIn_Click(sender As Object, e As EventArgs) Handles miZoomIn.Click
        If PresentationMode Then ZoomHelper.ZoomIn()
    End Sub

    Private Sub miZoomOut_Click(sender As Object, e As EventArgs) Handles miZoomOut.Click
        If PresentationMode Then ZoomHelper.ZoomOut()
    End Sub

    Private Sub miResetZoom_Click(sender As Object, e As EventArgs) Handles miResetZoom.Click
        If PresentationMode Then ZoomHelper.ZoomReset()
    End Sub

    Private Sub dgSumFilter_LostFocus(sender As Object, e As EventArgs) Handles dgSumFilter.LostFocus
        ' Hides the popup when it loses focus, except when focus moved to the toggle button, whose
        ' click then hides it instead of it being hidden and reopened at once.
        If Not cmdSumFilterItems.Focused Then
            dgSumFilter.Visible = False
        End If
    End Sub

    Private Sub ZoomControl_Scroll(sender As Object, e As EventArgs) Handles ZoomControl.Scroll
    End Sub

    Private Sub ZoomControl_ValueChanged(sender As Object, e As EventArgs) Handles ZoomControl.ValueChanged
        ' Slider changes are ignored while the form is busy or in presentation mode. Otherwise the
        ' value is a percentage, for example 150 sets zoom 1.5.
        If IsBusy OrElse PresentationMode Then Exit Sub

        ZoomHelper.Zoom = CSng(ZoomControl.Value / 100)
    End Sub

#End Region

#Region "Load Form-Modern"

    Private Sub botm_DoWork()
        ' Loads today's terminal bookings for the company into the real-time status.
        EchtzeitStatus = mdlQuery_Terminal.GetTodaysBookings(CompanyId)

        ' The repaint of that grid column is marshalled onto the form's UI thread, which Windows
        ' Forms requires when this runs on a different thread.
        Me.Invoke(
            Sub()
                dgDienstplan.InvalidateColumn(6)
            End Sub)
    End Sub

#End Region

#End Region

End Class
