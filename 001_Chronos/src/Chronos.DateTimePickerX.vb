''' <summary>
''' A DateTimePicker that treats NullValue (1 January 1900 by default) as an empty date, drawn as a
''' blank custom format, and lets handlers veto changes. OnValueChanged first raises ValueChanging,
''' and if that is cancelled, it sets reverting and puts Value back to cachedValue, so the nested
''' call that this triggers is skipped. Accepted values update cachedValue and switch between the
''' blank format for NullValue and Short otherwise. Delete sets NullValue, entering the control
''' restores Short for editing, and Validating blanks it again if NullValue is still held.
''' </summary>
Public Class DateTimePickerX
  Inherits DateTimePicker

  Public Property NullValue As Date = New Date(1900, 1, 1)

  Public Event ValueChanging As System.ComponentModel.CancelEventHandler

  Dim cachedValue As Date
  Dim reverting As Boolean

  Sub New()
    MyBase.New()
    Me.cachedValue = Me.Value
  End Sub

  Protected Overrides Sub OnValueChanged(ByVal e As System.EventArgs)
    If Not reverting Then
      Dim ChangingArgs As New System.ComponentModel.CancelEventArgs(False)
      OnValueChanging(ChangingArgs)

      If Not ChangingArgs Is Nothing AndAlso ChangingArgs.Cancel Then
        reverting = True
        Me.Value = cachedValue
      Else
        cachedValue = Me.Value
        MyBase.OnValueChanged(e)

        If Me.Value = NullValue Then
          Me.CustomFormat = " "
          Me.Format = DateTimePickerFormat.Custom
        ElseIf Me.Format <> DateTimePickerFormat.Short Then
          Me.Format = DateTimePickerFormat.Short
          Me.CausesValidation = True
        End If
      End If
      reverting = False
    End If
  End Sub

  Protected Overridable Sub OnValueChanging(ByVal e As System.ComponentModel.CancelEventArgs)
    RaiseEvent ValueChanging(Me, e)
  End Sub

  Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
    If Me.Format <> DateTimePickerFormat.Short Then
      Me.Format = DateTimePickerFormat.Short
      Me.CausesValidation = True
    End If
    MyBase.OnEnter(e)
  End Sub

  Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
    MyBase.OnValidating(e)
    If Me.Value = NullValue AndAlso (Me.Format <> DateTimePickerFormat.Custom) Then
      Me.FindForm.SelectNextControl(Me, True, True, True, True)
      Me.CustomFormat = " "
      Me.Format = DateTimePickerFormat.Custom
    End If
  End Sub

  Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
    MyBase.OnKeyDown(e)
    Select Case e.KeyCode
      Case Keys.Delete
        Me.Value = NullValue
        ' Cached as the value now held, so a later cancelled change reverts to what is shown
        ' rather than to an earlier date.
        cachedValue = Me.Value
    End Select
  End Sub

  Public Function IsNullValue() As Boolean
    Return Me.Value = NullValue
  End Function

End Class
