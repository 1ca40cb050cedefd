''' <summary>
''' Declares the handler signature for tab page change notifications.
''' </summary>
Public Delegate Sub SelectedTabPageChangeEventHandler(ByVal sender As Object, ByVal e As TabPageChangeEventArgs)

''' <summary>
''' Adds no members, so handlers get no data beyond EventArgs.
''' </summary>
Public Class TabPageChangeEventArgs
    Inherits EventArgs
End Class
