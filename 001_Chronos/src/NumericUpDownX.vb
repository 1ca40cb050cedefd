' Builds a NumericUpDown that ignores the spin buttons and the mouse wheel while it is ReadOnly,
' can hide its first child control, and steps by exactly one Increment per wheel event.
' OnMouseWheel marks the event handled before calling the base class, then changes Value itself
' only when the result stays within Minimum and Maximum.
Imports System
Imports System.Windows.Forms
Imports System.Drawing


Public Class NumericUpDownX
    Inherits NumericUpDown

    Private prv_HideButtons As Boolean = False

    ''' <summary>
    ''' Hides the base Text with a get-only version, so code holding this type cannot assign Text.
    ''' </summary>
    Public Overloads ReadOnly Property Text() As String
        Get
            Return MyBase.Text
        End Get
    End Property

    Public Property HideButtons() As Boolean
        Get
            Return prv_HideButtons
        End Get
        Set
            prv_HideButtons = Value
            If prv_HideButtons Then
                ' Hides or shows the first child control, which this code treats as the spin
                ' buttons.
                Controls.Item(0).Hide()
            Else
                Controls.Item(0).Show()
            End If
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Clears the whole surface with BackColor before the base painting, so the area of hidden
        ' buttons is repainted too.
        e.Graphics.Clear(BackColor)
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' While ReadOnly, the down step does nothing. The base call is skipped entirely.
    ''' </summary>
    Public Overrides Sub DownButton()
        If Me.ReadOnly Then
            Exit Sub
        End If

        MyBase.DownButton()
    End Sub

    Public Overrides Sub UpButton()
        If Me.ReadOnly Then
            Exit Sub
        End If

        MyBase.UpButton()
    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        Dim he As HandledMouseEventArgs = CType(e, HandledMouseEventArgs)
        If he IsNot Nothing Then
            ' An event that something else already handled goes straight to the base class, and no
            ' step is applied here.
            If he.Handled Then
                MyBase.OnMouseWheel(e)
                Exit Sub
            Else
                ' Setting Handled before the base call lets the code below apply the only change
                ' for this wheel event.
                he.Handled = True
            End If
        End If
        If Me.ReadOnly Then
            Exit Sub
        End If

        MyBase.OnMouseWheel(e)
        If (e.Delta > 0) Then
            ' There is no clamping. With Value 9, Increment 2 and Maximum 10, 11 exceeds 10, so
            ' Value stays at 9 instead of moving to 10.
            If Me.Value + Me.Increment <= Me.Maximum Then
                Me.Value += Me.Increment
            End If
        Else
            If Me.Value - Me.Increment >= Me.Minimum Then
                Me.Value -= Me.Increment
            End If
        End If
    End Sub
End Class
