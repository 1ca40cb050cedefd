Imports AT.Database
Imports AT.MentionReminder
Imports AT.Entities.Forms
Imports Base.Extensions

Imports Base.Driver
Imports System.ComponentModel
Imports Chronos.Query.Dienstplan
Imports AT.Localization.Utils
Imports Chronos.Controls
Imports Chronos.Controls.Dienstplan

Partial Public Class frmDienstplanV2
    Inherits ATFormEx

#Region "Header"

    ''' <summary>
    ''' Sales are looked up by the same clock hour one year earlier. The table is loaded once, for
    ''' StartDate to EndDate shifted back a year, and is then reused. An hour with no entry returns
    ''' 0.
    ''' </summary>
    Friend Function GetSalesPerHour(DateAndHour As Date) As Integer
        ' Drops minutes and seconds so the key matches a whole-hour entry. For example, 14:37
        ' becomes 14:00 on the same date.
        DateAndHour = DateAndHour.Date.AddHours(DateAndHour.Hour)
        If prv_SalesPerHour Is Nothing Then
            prv_SalesPerHour = mdlQuery_Dienstplan.GetSalesPerHour(CompanyId, StartDate.AddYears(-1), EndDate.AddYears(-1))
        End If
        Dim retVal = 0
        ' AddYears(-1) maps 29 February to 28 February, so both of those dates read the same hour
        ' of last year.
        prv_SalesPerHour.TryGetValue(DateAndHour.AddYears(-1), retVal)
        Return retVal
    End Function
#Region "Zoom"

    ''' <summary>
    ''' Zoom-Steuerelement für Dienstplan
    ''' </summary>
    Public WithEvents ZoomHelper As DataGridZoomHelper

    ''' <summary>
    ''' Default Zoom. Lesezeichen-Persistent
    ''' </summary>
    Public Property LastZoomDefaultMode As Integer

        Set(value As Integer)

            ' The label and the user setting change only when the value differs. While the form is
            ' reloading, the setting is not written, so loaded values do not overwrite the saved
            ' zoom.
            If Not prv_LastZoomDefaultMode = value Then
                prv_LastZoomDefaultMode = value
                ' Shows, for example, "Zoom", a line break, then "100 %".
                lblZoom.Text = "Zoom" & Environment.NewLine & String.Format("{0} %", prv_LastZoomDefaultMode)
                lblZoom.Refresh()

                If Not ATFormReloading Then
                    CurrentUser.Settings.Dienstplan.ZoomValue = value
                End If
            End If

            If ZoomControl.Value = value Then Return
            ' TrackBar throws ArgumentOutOfRangeException for a value outside Minimum to Maximum.
            ZoomControl.Value = value
        End Set
        Get
            Return prv_LastZoomDefaultMode
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Flag, welches Programmsichtbar macht, dass das Formular gerade in Bericheitung ist. Danach kann wieder andre form "Abschnitte" geladen werden.
    ''' </summary>
    ''' <value><c>true</c> wenn busy; andernfalls, <c>false</c>.</value>
    Public Property IsBusy As Boolean
        Set(value As Boolean)
            ' Setting IsBusy also sets ATFormReloading. While busy, the zoom setter skips saving
            ' and the memo colour setter skips the redraw.
            prv_IsBusy = value
            ATFormReloading = value
        End Set
        Get
            Return prv_IsBusy
        End Get
    End Property

    ''' <summary>
    ''' Das Beginndatum der Werte, die geladen werden sollen
    ''' </summary>
    Public Property StartDate As Date
        Get
            Return tsdpPeriod.Selector.StartDate
        End Get
        Set(Value As Date)
            tsdpPeriod.Selector.StartDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Endddatum der Werte, die geladen werden sollen
    ''' </summary>
    Public Property EndDate As Date
        Get
            Return tsdpPeriod.Selector.EndDate
        End Get
        Set(Value As Date)
            tsdpPeriod.Selector.EndDate = Value
        End Set
    End Property

#End Region

#Region "Präsentationsmodus"

    ''' <summary>
    ''' Vorlagengröße, die verwendet wird, wenn der Präsentationsmodus verwendet wird
    ''' </summary>
    Private Property PresentationSize As Size

    Private Property FormsizeBackup As Size

    ''' <summary>
    ''' Gibt an, ob die Füllindikatoren im Präsentationsmodus anzuzeigen sind oder nicht
    ''' </summary>
    ''' <value><c>true</c> wenn angezeigt; andernfalls, <c>false</c>.</value>
    Public Property ShowPresentationModeReloadIndicators As Boolean
        Set(Value As Boolean)
            prv_ShowPresentationModeReloadIndicators = Value
            ' The footer is shown only in presentation mode. The chosen value is still stored, so
            ' it takes effect when the mode is switched on.
            ssPresentationsFooter.Visible = If(PresentationMode = False, False, Value)
        End Set
        Get
            Return prv_ShowPresentationModeReloadIndicators
        End Get
    End Property

    ''' <summary>
    ''' Gibt an, ob die Touch-Buttons angezeigt werden sollen, oder nicht!
    ''' </summary>
    ''' <value><c>true</c> wenn angezeigt; andernfalls, <c>false</c>.</value>
    Public Property ShowTouchButtons As Boolean
        Set(Value As Boolean)
            prv_ShowTouchButtons = Value
            cmdDisplayKWBack.Visible = Value
            cmdDisplayKWForward.Visible = Value
        End Set
        Get
            Return prv_ShowTouchButtons
        End Get
    End Property


    ''' <summary>
    ''' Gibt den Wert zurück oder legt ihn fest, ob der Präsentationsmodus aktiv ist oder nicht!
    ''' </summary>
    ''' <value><c>true</c> wenn aktiv; andernfalls, <c>false</c>.</value>
    Public Property PresentationMode As Boolean
        Set(Value As Boolean)
            prv_PresentationMode = Value

            tlpHead.Visible = Not Value
            tlpPresentationModeHeader.Visible = Value
            tsHeader.Visible = Not Value
            mipbState.Visible = Not Value
            miState.Visible = Not Value
            tspbReloadForm.Visible = Value

            If Value = True Then
                FormStyle = ATFormBorderStyle.NoSysButtons

                tspbReloadForm.Value = 0
                tspbReloadForm.Maximum = 60 * 2

                ssFooter.Visible = False
                dgDienstplan.BorderStyle = BorderStyle.None
                dgDienstplan.ScrollBars = ScrollBars.None

                dgDienstplan.ClearSelection()

                ' The normal size is saved before any resize so that leaving presentation mode can
                ' restore it.
                FormsizeBackup = Me.Size

                ' An unset PresentationSize equals Size.Empty, and in that case the current size
                ' is kept.
                If Not PresentationSize = Nothing Then
                    Me.Size = PresentationSize
                End If

                ' The current zoom is stored as a percentage before the presentation zoom replaces
                ' it, so a zoom of 1.25 is kept as 125. Swapping these two lines would save the
                ' presentation zoom as the default.
                LastZoomDefaultMode = CInt(ZoomHelper.Zoom * 100)
                ZoomHelper.Zoom = LastZoomPresentationMode

                tReloadForm.Start()
                ' The grid is disabled so the read-only display cannot be edited.
                dgDienstplan.Enabled = False
            Else

                dgDienstplan.Enabled = True

                FormStyle = ATFormBorderStyle.Resizeable

                dgDienstplan.BorderStyle = BorderStyle.FixedSingle
                ssFooter.Visible = True
                mipbState.Visible = False

                UnpinBox = True
                MaximizeBox = True

                Me.Size = FormsizeBackup
                dgDienstplan.ScrollBars = ScrollBars.Both

                RepositionVScrollBar()

                tReloadForm.Stop()

                ' This reverses the switch above. The presentation zoom is kept for the next
                ' activation, and the default percentage is turned back into a factor, so 125
                ' becomes 1.25.
                LastZoomPresentationMode = ZoomHelper.Zoom
                ZoomHelper.Zoom = CSng(LastZoomDefaultMode / 100)

            End If

            ' Reassigning the stored value re-applies the footer visibility under the new mode.
            ShowPresentationModeReloadIndicators = ShowPresentationModeReloadIndicators
        End Set
        Get
            Return prv_PresentationMode
        End Get
    End Property
#End Region

#Region "Refernzeiten"

    ''' <summary>
    ''' Der Wert, der den Tagesende-Wert im Dienstplan bezeichnet
    ''' </summary>
    ''' <value>
    ''' Stunden seit 0 Uhr
    ''' </value>
    Public Property DayEnd As Integer
        Set(Value As Integer)
            prv_DayEnd = Value
        End Set
        Get
            Return prv_DayEnd
        End Get
    End Property

    ''' <summary>
    ''' Der Wert, der den Tagesbeginn-Wert im Dienstplan bezeichnet
    ''' </summary>
    ''' <value>
    ''' Stunden seit 0 Uhr
    ''' </value>
    Public Property DayStart As Integer
        Set(Value As Integer)
            prv_DayStart = Value
        End Set
        Get
            Return prv_DayStart
        End Get
    End Property

    ''' <summary>
    ''' Der Wert, der den "Mittagspausen"-Wert im Dienstplan bezeichnet (Hier: Ab diesem Wert wird ein neuer Tag begonnnen)
    ''' </summary>
    ''' <value>
    ''' Stunden seit 0 Uhr
    ''' </value>
    Public Property DayNoon As List(Of Integer)
        Set(Value As List(Of Integer))
            prv_DayNoon = Value

            ' A null or empty list is shown as "keine".
            If Value Is Nothing OrElse Value.Count = 0 Then
                miDayNoonEdit.Text = String.Format("Pausentrennlinie anzeigen: keine")
            Else
                Dim DayNoonText = String.Empty
                For Each NoonHour As Integer In Value
                    DayNoonText &= NoonHour & ";"
                Next
                ' Removes the trailing separator, so {12, 18} is shown as "12;18".
                DayNoonText = DayNoonText.TrimEnd(CChar(";"))
                miDayNoonEdit.Text = String.Format("Pausentrennlinie(n) anzeigen: {0} Uhr", DayNoonText)
            End If
        End Set
        Get
            Return prv_DayNoon
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Die ID der Firmengruppe, zu welcher die angezeigte Mitarbeiter gehören (ebenfalls als filter angegeben)
    ''' </summary>
    Public Property FirmengruppeID As Integer
        Set(Value As Integer)
            prv_FirmengruppeID = Value
        End Set
        Get
            Return prv_FirmengruppeID
        End Get
    End Property

    Public Property EditRights As Boolean
        Set(Value As Boolean)
            prv_EditRights = Value
            Me.mgsGroups.ReadOnly = Not Value

            Me.tscmdAZCheck.Visible = Value
            ' The context menu is attached whatever the rights are. Only its items' availability
            ' depends on them.
            dgDienstplan.ContextMenuStrip = cmDatagrid

            ' Every context-menu item follows the edit right, except miMAInfo, which stays
            ' available even without edit rights.
            For Each tsi As ToolStripItem In Me.cmDatagrid.Items
                Dim ChkName = tsi.Name
                If ChkName = miMAInfo.Name Then
                    tsi.Available = True
                Else
                    tsi.Available = Value
                End If
            Next
        End Set
        Get
            Return prv_EditRights
        End Get
    End Property

    ''' <summary>
    ''' Gibt an, ob Abwesenheiten ausgeblendet sind
    ''' </summary>
    ''' <value><c>true</c> wenn ausgeblendet; andernfalls, <c>false</c>.</value>
    Public Property IsMaskAbsences As Boolean

        Set(value As Boolean)
            Dim HasRight As Boolean = False
            If value Then
                HasRight = CurrentUser.IsAdminNow OrElse CurrentUser.IsSysAdm
                HasRight = HasRight OrElse CurrentUser.Rights.GetFullRightlist.Contains(21)
            End If

            ' Masking never applies to admins, system admins or holders of right 21. For them the
            ' flag is always False. Passing False always stores False.
            prv_IsMaskAbsences = If(HasRight = True, False, value)
            ' The absence-letter option is offered only while absences are not masked.
            mickAbsenceLetter.Available = Not prv_IsMaskAbsences
        End Set
        Get
            Return prv_IsMaskAbsences
        End Get
    End Property

    Public Property MemofieldsForeColor As Color

        Set(Value As Color)
            ' The same colour returns early, so nothing is redrawn.
            If prv_MemofieldsForeColor = Value Then Exit Property

            prv_MemofieldsForeColor = Value
            If Me.mickMemosForeColor.Image Is Nothing Then
                ' The 16x16 swatch bitmap is created on first use and then refilled with each new
                ' colour.
                Me.mickMemosForeColor.Image = New Bitmap(16, 16)
            End If

            Me.mickMemosForeColor.Image.FillSolid(Value)
            ' Memo boxes are redrawn only when they are shown and the form is not reloading.
            If Not ATFormReloading AndAlso Me.mickMemos.Checked = True Then ToggleMemoBoxes(Me.mickMemos.Checked)
        End Set

        Get
            Return prv_MemofieldsForeColor
        End Get

    End Property

    Private Sub frmDienstplanV2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MoveDisplayanzeige.Dispose()
    End Sub

End Class
