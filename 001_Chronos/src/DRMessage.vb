''' <summary>
''' Carries a message text, its DRMessageType and an optional day. The Day setter drops the time
''' part, so the constructor and direct assignment both store midnight.
''' </summary>
Public Class DRMessage
    Public Sub New()

    End Sub
    Public Sub New(message As String, type As DRMessageType)
        Me.Message = message
        Me.Type = type
    End Sub
    Public Sub New(day As Date, message As String, type As DRMessageType)
        Me.Message = message
        Me.Type = type
        Me.Day = day.Date
    End Sub

#Region "PRIVATE FIELDS"
    Private prv_Day As Date
#End Region

#Region "PUBLIC PROPERTIES"
    Public Property Day As Date
        Get
            Return prv_Day
        End Get
        Set(value As Date)
            prv_Day = value.Date
        End Set
    End Property
    Public Property Type As DRMessageType
    Public Property Message As String
#End Region

End Class
