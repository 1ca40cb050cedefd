' A TextBox that compares its text with the last accepted text, shows unsaved text in italics, and
' lets the host save with Enter or revert with Escape. OnTextChanged sets prv_Unsaved, whose
' setter swaps the font. On Enter, SaveRequest is raised, and unless a handler cancels,
' AcceptChanges makes the current text the new baseline and a tooltip titled from Key appears. The
' timer then disposes that tooltip, and Disposed releases the timer, the tooltip and the font this
' control created.
Imports System.ComponentModel

Public Class DataTextbox
  Inherits TextBox
 

  Event SaveRequest(ByVal Sender As Object, ByVal Value As String, ByRef SavingCanceled As Boolean)

  Public Key As Object

  Private prv_tt As ToolTip
  Private WithEvents prv_tt_Timer As Timer

  Private prv_OldText As String = String.Empty
  Private prv_Unsaved_Internal As Boolean = False
  Private prv_Font As Font

  ''' <summary>
  ''' The italic font marks unsaved text. A change of style replaces Font with a new instance.
  ''' </summary>
  Private Property prv_Unsaved As Boolean
    Get
      Return prv_Unsaved_Internal
    End Get
    Set(value As Boolean)
      prv_Unsaved_Internal = value
      ' Returns early when the style already matches, so no new Font is made on every keystroke.
      If Me.Font.Style = If(value, FontStyle.Italic, FontStyle.Regular) Then Return
      Dim oldFont As Font = prv_Font
      If value Then
        prv_Font = New Font(Me.Font, FontStyle.Italic)
      Else
        prv_Font = New Font(Me.Font, FontStyle.Regular)
      End If
      Me.Font = prv_Font
      ' The old font is disposed only after Font points at the new one; the first time, oldFont is
      ' Nothing, so the inherited font is left alone.
      If oldFont IsNot Nothing Then oldFont.Dispose()

    End Set
  End Property

  Public ReadOnly Property OldText As String
    Get
      Return prv_OldText
    End Get
  End Property

  Public ReadOnly Property Unsaved As Boolean
    Get
      Return prv_Unsaved
    End Get
  End Property

  Public Sub New()
    prv_tt_Timer = New Timer()
    prv_tt_Timer.Interval = 3000
  End Sub

  Public Sub AcceptChanges()
    prv_OldText = Text
    prv_Unsaved = False
  End Sub

  Public Sub RejectChanges()
    Text = prv_OldText
  End Sub

  Protected Overrides Sub OnTextChanged(e As EventArgs)
    MyBase.OnTextChanged(e)
    ' Typing back to the accepted text clears the italic marker again.
    If prv_OldText = Text Then
      prv_Unsaved = False
    Else
      prv_Unsaved = True
    End If
  End Sub

  Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
    MyBase.OnKeyDown(e)
    Select Case e.KeyCode
      Case Keys.Enter
        If Unsaved Then
          Dim Cancel As Boolean = False
          RaiseEvent SaveRequest(Me, Text, Cancel)
          ' A handler keeps the text unsaved by setting SavingCanceled to True.
          If Cancel = False Then
            AcceptChanges()
            If prv_tt IsNot Nothing Then prv_tt.Dispose()
            prv_tt = New ToolTip()
            prv_tt.ToolTipIcon = ToolTipIcon.Info
            prv_tt.ToolTipTitle = Key.ToString.Replace("00:00:00", "").Trim
            prv_tt.InitialDelay = 0
            prv_tt.Show("Notiz gespeichert!", Me, 3000)
            ' Stopping before starting restarts the three-second count, so the tooltip goes three
            ' seconds after the latest save.
            prv_tt_Timer.Stop()
            prv_tt_Timer.Start()
          End If
        End If
        ' Enter and Escape are consumed whether or not anything was saved.
        e.Handled = True
        e.SuppressKeyPress = True
      Case Keys.Escape
        RejectChanges()
        e.Handled = True
        e.SuppressKeyPress = True

    End Select

  End Sub

  Private Sub prv_tt_Timer_Tick(sender As Object, e As EventArgs) Handles prv_tt_Timer.Tick
    prv_tt_Timer.Stop()
    prv_tt.Dispose()
  End Sub

  Private Sub DataTextbox_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
    prv_tt_Timer.Stop()
    prv_tt_Timer.Dispose()
    If prv_tt IsNot Nothing Then
      prv_tt.Dispose()
    End If
    If prv_Font IsNot Nothing Then prv_Font.Dispose()
  End Sub
End Class
