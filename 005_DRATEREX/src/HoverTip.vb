''' <summary>
''' Shows a control in a floating PassiveForm that follows the mouse pointer while it is over a
''' parent control. The shared dictionary keeps at most one tip per parent: AttachTo replaces and
''' disposes any earlier one, and RemoveFrom or the parent's disposal disposes it and drops the
''' entry. Mouse enter creates and places the window, mouse move repositions it, and mouse leave
''' destroys it. Mouse down destroys it and blocks repositioning until the pointer leaves or
''' re-enters. The inner control is moved between successive windows and is disposed only with the
''' tip.
''' </summary>
Public Class HoverTip : Implements IDisposable

    Private prv_parent As Control
    Private prv_innerControl As Control

    Private prv_window As PassiveForm

    ''' <summary>
    ''' Set on mouse down; while set, mouse moves are ignored, because MoveWindow would otherwise
    ''' recreate the window the click just closed.
    ''' </summary>
    Private prv_reentryNeeded As Boolean

    ' =========================================== Static
    Private Shared _instances As New Dictionary(Of Control, HoverTip)

    Public Shared Sub AttachTo(parent As Control, innerControl As Control)
        ' Replacing an entry disposes the old tip, which also disposes its inner control.
        If _instances.ContainsKey(parent) = True Then

            ' Remove HoverTip that may already be attached and dispose of it
            RemoveFrom(parent)

        End If

        ' Add new HoverTips
        _instances.Add(parent, New HoverTip(parent, innerControl))
    End Sub

    Public Shared Function Exists(parent As Control) As Boolean
        Return _instances.ContainsKey(parent)
    End Function

    Public Shared Sub AttachTo(parent As Control, text As String, priority As PriorityLevel)
        ' Builds a PriorityLabel with padding of 7 and near-aligned text to act as the inner
        ' control.
        AttachTo(parent, GetDefaultLabel(text, priority))
    End Sub

    Public Shared Function GetDefaultLabel(text As String, priority As PriorityLevel) As PriorityLabel
        Dim prv_label As New PriorityLabel

        prv_label.Padding = New Padding(7)
        prv_label.Priority = priority
        prv_label.Text = text
        prv_label.TextAlignment = StringAlignment.Near

        Return prv_label
    End Function

    Public Shared Sub RemoveFrom(parent As Control)
        If _instances.ContainsKey(parent) = True Then

            ' Dispose of the HoverTip
            _instances(parent).Dispose()

            ' Remove from dict
            _instances.Remove(parent)

        End If
    End Sub

    ' =========================================== Constructor
    Public Sub New(parent As Control, innerControl As Control)

        ' Only AttachTo records a tip in the shared dictionary; a tip built directly with New
        ' still reacts to the parent's mouse events but is not found by Exists or RemoveFrom.
        Me.prv_parent = parent
        Me.prv_innerControl = innerControl
        Me.prv_innerControl.Margin = New Padding(0)

        ' Handle and manage events from parent
        AddHandler Me.prv_parent.Disposed, AddressOf Handler_Disposed
        AddHandler Me.prv_parent.MouseDown, AddressOf Handler_MouseDown
        AddHandler Me.prv_parent.MouseEnter, AddressOf Handler_MouseEnter
        AddHandler Me.prv_parent.MouseLeave, AddressOf Handler_MouseLeave
        AddHandler Me.prv_parent.MouseMove, AddressOf Handler_MouseMove

    End Sub

    ' =========================================== Public Functions
    Public Sub ForceShow()

        ' Creates the window if needed and shows it at the pointer, even when the pointer is not
        ' over the parent.
        CreateWindow()

    End Sub

    Public Sub Hide()

        If Me.prv_window IsNot Nothing AndAlso Me.prv_window.IsDisposed = False Then
            Me.prv_window.Hide()
        End If

    End Sub

    ''' <summary>
    ''' Unlike ForceShow, Show never creates a window; with none open, it does nothing.
    ''' </summary>
    Public Sub Show()

        If Me.prv_window IsNot Nothing AndAlso Me.prv_window.IsDisposed = False Then
            Me.prv_window.Show()
        End If

    End Sub

    ' =========================================== Private Helpers
    Private Sub CreateWindow()

        If Me.prv_window Is Nothing OrElse Me.prv_window.IsDisposed = True Then
            Me.prv_window = New PassiveForm
            Me.prv_window.Controls.Add(Me.prv_innerControl)
        End If

        ' Placing the window before Show makes it appear at the pointer rather than at its default
        ' location.
        MoveWindow()

        Me.prv_window.Show()

    End Sub

    Private Sub DestroyWindow()

        If Me.prv_window IsNot Nothing AndAlso Me.prv_window.IsDisposed = False Then
            ' Clearing Controls first detaches the inner control, so disposing the form leaves
            ' that control intact for the next window CreateWindow builds.
            Me.prv_window.Controls.Clear()
            Me.prv_window.Dispose()
        End If
        Me.prv_window = Nothing

    End Sub

    Private Sub MoveWindow()

        If Me.prv_window Is Nothing OrElse Me.prv_window.IsDisposed = True Then

            ' Create passive form
            Me.prv_window = New PassiveForm
            Me.prv_window.Controls.Add(Me.prv_innerControl)
            Me.prv_window.Show()

        End If

        If Me.prv_parent IsNot Nothing Then
            Dim pos As Point = Cursor.Position
            Dim sizeCursor As Size = Cursor.Current.Size
            ' Placement uses the bounds of the screen holding the parent. Take a pointer at (1800,
            ' 500), a 32x32 cursor, a 200x100 window and a screen with right 1920 and bottom 1080.
            ' Since 1800+32+200 exceeds 1920, X = 1600, left of the pointer; since 500+32+100
            ' fits, Y = 532, below the cursor.
            Dim bounds As Rectangle = Screen.FromControl(Me.prv_parent).Bounds
            Dim location As Point = New Point(0, 0)

            ' Determine whether tooltip will fit on the right of the cursor
            If pos.X + sizeCursor.Width + Me.prv_window.Width > bounds.Right Then

                location.X = pos.X - Me.prv_window.Width
            Else
                location.X = pos.X + sizeCursor.Width
            End If

            ' Determine whether tooltip will fit under the cursor
            If pos.Y + sizeCursor.Height + Me.prv_window.Height > bounds.Bottom Then

                location.Y = pos.Y - Me.prv_window.Height - sizeCursor.Height
            Else
                location.Y = pos.Y + sizeCursor.Height
            End If

            Me.prv_window.Location = location
        End If

    End Sub

    ' =========================================== Event Handlers
    Private Sub Handler_Disposed(sender As Object, e As EventArgs)
        ' Parent disposal disposes this tip and removes its dictionary entry.
        If _instances.ContainsKey(Me.prv_parent) AndAlso _instances(Me.prv_parent) Is Me Then
            ' The identity check stops a tip that is not the registered one from removing another
            ' tip's entry.
            _instances.Remove(Me.prv_parent)
        End If
        Dispose()
    End Sub

    Private Sub Handler_MouseDown(sender As Object, e As EventArgs)

        Me.prv_reentryNeeded = True
        DestroyWindow()

    End Sub

    Private Sub Handler_MouseEnter(sender As Object, e As EventArgs)

        Me.prv_reentryNeeded = False
        CreateWindow()

    End Sub

    Private Sub Handler_MouseLeave(sender As Object, e As EventArgs)

        Me.prv_reentryNeeded = False
        DestroyWindow()

    End Sub

    Private Sub Handler_MouseMove(sender As Object, e As EventArgs)
        If Me.prv_reentryNeeded = False Then
            MoveWindow()
        End If
    End Sub

    ' =========================================== IDisposable Implementation
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) below.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' User code for freeing managed resources goes here

                ' Disconnect event handlers
                RemoveHandler Me.prv_parent.Disposed, AddressOf Handler_Disposed
                ' Detaching every parent handler stops later mouse events from recreating a window
                ' for a disposed tip.
                RemoveHandler Me.prv_parent.MouseDown, AddressOf Handler_MouseDown
                RemoveHandler Me.prv_parent.MouseEnter, AddressOf Handler_MouseEnter
                RemoveHandler Me.prv_parent.MouseLeave, AddressOf Handler_MouseLeave
                RemoveHandler Me.prv_parent.MouseMove, AddressOf Handler_MouseMove

                ' Destroy tooltip
                DestroyWindow()

                ' Destroy inner control
                Me.prv_innerControl.Dispose()

            End If

            ' User code for freeing non-managed resources goes here
            Me.prv_parent = Nothing
            Me.prv_innerControl = Nothing

        End If

        ' Set even when disposing is False, so any later Dispose call does nothing.
        Me.disposedValue = True
    End Sub

End Class
