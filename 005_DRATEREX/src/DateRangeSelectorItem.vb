''' <summary>
''' Toolbar drop-down button whose drop-down hosts a DateRangeSelector through a
''' ToolStripControlHost. Its caption shows the range as start date, spacer and end date, each in
''' its own format. The caption is rebuilt whenever the selector raises DateChanged or DateUpdated.
''' Only DateChanged is passed on to the item's own listeners, with the item as sender.
''' </summary>
Public Class DateRangeSelectorItem
    Inherits ToolStripDropDownButton

    Private prv_controlHost As ToolStripControlHost
    Private WithEvents prv_selector As DateRangeSelector
    Private prv_startDateFormat As String = "dd.MM.yyyy"
    Private prv_endDateFormat As String = "dd.MM.yyyy"
    Private prv_spacer As String = " - "


    Public Event DateChanged(sender As Object, e As EventArgs)

    Public ReadOnly Property Selector As DateRangeSelector
        Get
            Return prv_selector
        End Get
    End Property

    ''' <summary>
    ''' Changing a format or the spacer does not rewrite the caption; the new value shows on the
    ''' selector's next event.
    ''' </summary>
    <System.ComponentModel.Category("Appearance")> _
    Public Property StartDateFormat As String
        Get
            Return prv_startDateFormat
        End Get
        Set(value As String)
            prv_startDateFormat = value
        End Set
    End Property

    <System.ComponentModel.Category("Appearance")> _
    Public Property EndDateFormat As String
        Get
            Return prv_endDateFormat
        End Get
        Set(value As String)
            prv_endDateFormat = value
        End Set
    End Property

    <System.ComponentModel.Category("Appearance")> _
    Public Property Spacer As String
        Get
            Return prv_spacer
        End Get
        Set(value As String)
            prv_spacer = value
        End Set
    End Property

    Public Sub New()
        prv_selector = New DateRangeSelector()
        prv_selector.Margin = New Padding(0)

        prv_controlHost = New ToolStripControlHost(prv_selector)
        DropDownItems.Add(prv_controlHost)

        ' The first caption always uses the default formats and spacer, because a caller can only
        ' set them after the constructor returns.
        Me.Text = prv_selector.StartDate.ToString(prv_startDateFormat) & prv_spacer & prv_selector.EndDate.ToString(prv_endDateFormat)
    End Sub

    Private Sub prv_selector_DateChanged(sender As Object, e As EventArgs) Handles prv_selector.DateChanged
        Me.Text = prv_selector.StartDate.ToString(prv_startDateFormat) & prv_spacer & prv_selector.EndDate.ToString(prv_endDateFormat)
        RaiseEvent DateChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub prv_selector_DateUpdated(sender As Object, e As EventArgs) Handles prv_selector.DateUpdated
        Me.Text = prv_selector.StartDate.ToString(prv_startDateFormat) & prv_spacer & prv_selector.EndDate.ToString(prv_endDateFormat)
    End Sub

End Class
