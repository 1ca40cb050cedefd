''' <summary>
''' Wraps a calendar control so callers can read and set a single day and be told when it changes.
''' The calendar's DateSelected event raises DateChanged only when the selection differs from
''' prv_lastStart. The SelectedDate setter raises DateUpdated instead and moves prv_lastStart, so a
''' date set through the property is not later reported as a DateChanged.
''' </summary>
Public Class DateSelector

    ' =========================================== Events
    Public Delegate Sub DateChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DateChanged As DateChangedEventHandler

    Public Delegate Sub DateUpdatedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Event DateUpdated As DateUpdatedEventHandler

    ' =========================================== Props
    Public Property SelectedDate As DateTime
        Get
            Dim prv_date As DateTime

            ' Reads only the start of the calendar's selection, then passes it through
            ' Clockworks.MakeStartOfDay before returning it.
            prv_date = clndr_start.SelectionStart
            prv_date = Clockworks.MakeStartOfDay(prv_date)

            Return prv_date
        End Get
        Set(value As DateTime)
            ' Values outside MinDate..MaxDate are ignored silently, with no selection change and
            ' no event.
            If clndr_start.MinDate <= value AndAlso clndr_start.MaxDate >= value Then
                clndr_start.SelectionStart = value

                prv_lastStart = value

                RaiseEvent DateUpdated(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property MinDate As DateTime
        Get
            Return clndr_start.MinDate
        End Get
        Set(value As DateTime)
            clndr_start.MinDate = value
        End Set
    End Property

    Public Property MaxDate As DateTime
        Get
            Return clndr_start.MaxDate
        End Get
        Set(value As DateTime)
            clndr_start.MaxDate = value
        End Set
    End Property

    ' =========================================== Public functions
    Public Sub New()
        InitializeComponent()

        ' Seeds the comparison value so that picking the initially selected day does not raise
        ' DateChanged.
        prv_lastStart = clndr_start.SelectionStart
    End Sub

    ' =========================================== Event Handlers
    Private Sub clndr_start_DateChanged(sender As Object, e As DateRangeEventArgs) Handles clndr_start.DateChanged
    End Sub

    Private Sub clndr_start_DateSelected(sender As Object, e As DateRangeEventArgs) Handles clndr_start.DateSelected
        If clndr_start.SelectionStart <> prv_lastStart Then
            RaiseEvent DateChanged(Me, EventArgs.Empty)

            prv_lastStart = clndr_start.SelectionStart
        End If
    End Sub

    ' =========================================== Globals
    Dim prv_lastStart As DateTime = DateTime.MinValue

End Class
