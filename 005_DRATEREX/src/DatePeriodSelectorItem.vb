''' <summary>
''' Presents a DatePeriodSelector inside a tool strip drop-down button and keeps the button's
''' caption in step with the selected period. The constructor wraps the selector in a
''' ToolStripControlHost and adds it as the only drop-down item, so opening the button shows the
''' selector. The selector's RefreshText, StartDateChanged and EndDateChanged events each rebuild
''' Text from the start date, the spacer and the end date. The two date-change events are also
''' passed on to subscribers as this item's own events.
''' </summary>
Public Class DatePeriodSelectorItem : Inherits ToolStripDropDownButton

    ' =========================================== Events
    Public Delegate Sub StartDateChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Event StartDateChanged As StartDateChangedEventHandler

    Public Delegate Sub EndDateChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Event EndDateChanged As EndDateChangedEventHandler

    Public Delegate Sub DatePeriodChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DatePeriodChanged As DatePeriodChangedEventHandler

    ' =========================================== Props
    Private WithEvents prv_selector As DatePeriodSelector
    Private prv_controlHost As ToolStripControlHost

    Public ReadOnly Property Selector As DatePeriodSelector
        Get
            Return prv_selector
        End Get
    End Property

    ''' <summary>
    ''' Changing either format or the spacer does not rebuild Text; the new value shows only after
    ''' the selector raises one of the events handled below.
    ''' </summary>
    <System.ComponentModel.Category("Appearance")>
    Public Property StartDateFormat() As String
        Get
            Return prv_startDateFormat
        End Get
        Set(value As String)
            prv_startDateFormat = value
        End Set
    End Property

    <System.ComponentModel.Category("Appearance")>
    Public Property EndDateFormat() As String
        Get
            Return prv_endDateFormat
        End Get
        Set(value As String)
            prv_endDateFormat = value
        End Set
    End Property

    <System.ComponentModel.Category("Appearance")>
    Public Property Spacer() As String
        Get
            Return prv_spacer
        End Get
        Set(value As String)
            prv_spacer = value
        End Set
    End Property

    <System.ComponentModel.Category("Appearance")>
    Public Property MaxDatePeriod() As Integer
        Get
            ' Passed straight through to the selector; this item keeps no copy of the value.
            Return prv_selector.MaxDatePeriod
        End Get
        Set(value As Integer)
            prv_selector.MaxDatePeriod = value
        End Set
    End Property

    ' =========================================== Public functions
    Public Sub New()
        ' Field initializers run right after MyBase.New, so the default formats and spacer are
        ' already set when the caption is built below; with them the caption reads as two
        ' dd.MM.yyyy dates joined by " - ".
        MyBase.New()

        ' Set up selector and its host
        prv_selector = New DatePeriodSelector
        ' Clears the selector's margin so the host adds no spacing around it.
        prv_selector.Margin = New Padding()

        prv_controlHost = New ToolStripControlHost(prv_selector)
        MyBase.DropDownItems.Add(prv_controlHost)

        ' Set up text
        Text =
            prv_selector.Start.ToString(prv_startDateFormat) &
            Spacer &
            prv_selector.End.ToString(prv_endDateFormat)
    End Sub

    ' =========================================== Event Handlers
    Private Sub prv_selector_RefreshText(sender As Object, e As EventArgs) _
        Handles prv_selector.RefreshText
        ' Refreshes only the caption; unlike the date handlers, it raises no event of its own.
        Text =
            prv_selector.Start.ToString(prv_startDateFormat) &
            prv_spacer &
            prv_selector.End.ToString(prv_endDateFormat)
    End Sub

    Private Sub prv_selector_StartDateChanged(sender As Object, e As EventArgs) _
        Handles prv_selector.StartDateChanged
        Text =
            prv_selector.Start.ToString(prv_startDateFormat) &
            prv_spacer &
            prv_selector.End.ToString(prv_endDateFormat)

        ' The specific event is raised before DatePeriodChanged, so listeners of the specific
        ' event have already run when DatePeriodChanged fires.
        RaiseEvent StartDateChanged(Me, EventArgs.Empty)
        RaiseEvent DatePeriodChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub prv_selector_EndDateChanged(sender As Object, e As EventArgs) _
        Handles prv_selector.EndDateChanged
        Text =
            prv_selector.Start.ToString(prv_startDateFormat) &
            prv_spacer &
            prv_selector.End.ToString(prv_endDateFormat)

        ' Same order as for the start date: EndDateChanged first, then DatePeriodChanged, both
        ' with Me as sender rather than the selector.
        RaiseEvent EndDateChanged(Me, EventArgs.Empty)
        RaiseEvent DatePeriodChanged(Me, EventArgs.Empty)
    End Sub

    ' =========================================== Globals
    Private prv_startDateFormat As String = "dd.MM.yyyy"
    Private prv_endDateFormat As String = "dd.MM.yyyy"
    Private prv_spacer As String = " - "

End Class
