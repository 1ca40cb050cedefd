''' <summary>
''' Keeps the panel's scroll position unchanged when a child control gets focus.
''' </summary>
Public Class PanelX
    Inherits Panel

    Protected Overrides Function ScrollToControl(activeControl As Control) As Point
        Return Me.DisplayRectangle.Location
    End Function
End Class
