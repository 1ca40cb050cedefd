''' <summary>
''' A hint bubble pointing at a spot of a control (e.g. an invalid input); it closes by itself after
''' the timeout or through Close.
''' </summary>
Public Class BalloonTip

    Public Enum ICON
        INFO = ToolTipIcon.Info
        WARNING = ToolTipIcon.Warning
    End Enum

    Private ReadOnly prv_Tip As ToolTip
    Private ReadOnly prv_Parent As Control

    ''' <param name="location">Point of the tip in the parent's client coordinates.</param>
    ''' <param name="timeout">Milliseconds until the tip closes.</param>
    Public Sub New(title As String, text As String, parent As Control, icon As ICON, timeout As Integer, location As Point)
        prv_Parent = parent
        prv_Tip = New ToolTip With {.IsBalloon = True, .ToolTipTitle = title, .ToolTipIcon = CType(icon, ToolTipIcon)}
        prv_Tip.Show(text, parent, location, timeout)
    End Sub

    Public Sub Close()
        If Not prv_Parent.IsDisposed Then prv_Tip.Hide(prv_Parent)
        prv_Tip.Dispose()
    End Sub
End Class
