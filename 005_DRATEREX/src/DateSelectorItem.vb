''' <summary>
''' Single-date counterpart of the range item: a drop-down button hosting a DateSelector, with a
''' caption that shows SelectedDate in DateFormat. Both selector events rewrite the caption, and
''' only DateChanged is re-raised, with the item as sender. A new DateFormat appears on the next
''' selector event.
''' </summary>
Public Class DateSelectorItem
    Inherits ToolStripDropDownButton

    Private prv_controlHost As ToolStripControlHost
    Private WithEvents prv_selector As DateSelector
    Private prv_DateFormat As String = "dd.MM.yyyy"

    Public Event DateChanged(sender As Object, e As EventArgs)

    Public ReadOnly Property Selector As DateSelector
        Get
            Return prv_selector
        End Get
    End Property

    <System.ComponentModel.Category("Appearance")> _
    Public Property DateFormat As String
        Get
            Return prv_DateFormat
        End Get
        Set(value As String)
            prv_DateFormat = value
        End Set
    End Property

    Public Sub New()
        prv_selector = New DateSelector()
        prv_selector.Margin = New Padding(0)

        prv_controlHost = New ToolStripControlHost(prv_selector)
        DropDownItems.Add(prv_controlHost)

        Me.Text = prv_selector.SelectedDate.ToString(prv_DateFormat)
    End Sub

    Private Sub prv_selector_DateChanged(sender As Object, e As EventArgs) Handles prv_selector.DateChanged
        Me.Text = prv_selector.SelectedDate.ToString(prv_DateFormat)
        RaiseEvent DateChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Caption-only refresh: DateUpdated is not forwarded, so DateChanged listeners are not
    ''' notified of it.
    ''' </summary>
    Private Sub prv_selector_DateUpdated(sender As Object, e As EventArgs) Handles prv_selector.DateUpdated
        Me.Text = prv_selector.SelectedDate.ToString(prv_DateFormat)
    End Sub

End Class
