''' <summary>
''' Lets the user drag a form by one of its controls (a title label, a header panel). Dispose ends it.
''' </summary>
Public Class MoveFormHelper : Implements IDisposable

    Private ReadOnly prv_Handle As Control
    Private ReadOnly prv_Form As Form
    ''' <summary>
    ''' Screen position of the mouse at MouseDown. Each move shifts the form by how far the mouse
    ''' has gone since then.
    ''' </summary>
    Private prv_Start As Point
    Private prv_FormStart As Point
    Private prv_Moving As Boolean

    Public Sub New(handle As Control, form As Form)
        prv_Handle = handle
        prv_Form = form
        AddHandler prv_Handle.MouseDown, AddressOf Handle_MouseDown
        AddHandler prv_Handle.MouseMove, AddressOf Handle_MouseMove
        AddHandler prv_Handle.MouseUp, AddressOf Handle_MouseUp
    End Sub

    Private Sub Handle_MouseDown(sender As Object, e As MouseEventArgs)
        ' A maximized window stays where it is.
        If e.Button <> MouseButtons.Left OrElse prv_Form.WindowState = FormWindowState.Maximized Then Exit Sub
        ' MousePosition is in screen coordinates. e.Location is relative to the handle, which
        ' moves with the form.
        prv_Start = Control.MousePosition
        prv_FormStart = prv_Form.Location
        prv_Moving = True
    End Sub

    Private Sub Handle_MouseMove(sender As Object, e As MouseEventArgs)
        If Not prv_Moving Then Exit Sub
        Dim p As Point = Control.MousePosition
        ' For example, a form at (100, 50) with the mouse pressed at (300, 200) and now at (320,
        ' 190) moves to (120, 40).
        prv_Form.Location = New Point(prv_FormStart.X + p.X - prv_Start.X, prv_FormStart.Y + p.Y - prv_Start.Y)
    End Sub

    Private Sub Handle_MouseUp(sender As Object, e As MouseEventArgs)
        ' Releasing any button ends the drag.
        prv_Moving = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only the handlers are detached; the handle and the form are not disposed.
        RemoveHandler prv_Handle.MouseDown, AddressOf Handle_MouseDown
        RemoveHandler prv_Handle.MouseMove, AddressOf Handle_MouseMove
        RemoveHandler prv_Handle.MouseUp, AddressOf Handle_MouseUp
        prv_Moving = False
    End Sub
End Class
