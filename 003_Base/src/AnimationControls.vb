''' <summary>
''' A busy overlay: a framed panel with a text and a running bar, laid over a control while it
''' loads or saves. Create gives the same as a window of its own (frmWaiting).
''' </summary>
Public Class AnimationControls
    Public Enum Animations
        Loading
    End Enum

    Private Shared ReadOnly Overlays As New Dictionary(Of Control, Panel)

    ''' <summary>
    ''' Lays the overlay centred over Target; on a target that has one already, only the text changes.
    ''' </summary>
    Public Shared Sub AttachTo(Target As Control, Optional Animation As Animations = Animations.Loading, Optional Text As String = "Bitte warten...")
        If Overlays.ContainsKey(Target) Then
            SetText(Target, Text)
            Return
        End If
        Dim pnl As New Panel With {.Size = New Size(260, 64), .BorderStyle = BorderStyle.FixedSingle, .BackColor = SystemColors.Window,
                                   .Padding = New Padding(8), .Anchor = AnchorStyles.None}
        pnl.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Text = Text})
        pnl.Controls.Add(New ProgressBar With {.Dock = DockStyle.Bottom, .Height = 14, .Style = ProgressBarStyle.Marquee})
        pnl.Location = New Point(Math.Max(0, (Target.ClientSize.Width - pnl.Width) \ 2), Math.Max(0, (Target.ClientSize.Height - pnl.Height) \ 2))
        Target.Controls.Add(pnl)
        pnl.BringToFront()
        Overlays(Target) = pnl
        pnl.Refresh()
    End Sub

    ''' <summary>
    ''' Changes the text of a control's overlay or of a window from Create.
    ''' </summary>
    Public Shared Sub SetText(Target As Object, Text As String)
        Dim lbl As Label = Nothing
        If TypeOf Target Is frmWaiting Then
            lbl = DirectCast(Target, frmWaiting).lblDescription
        ElseIf TypeOf Target Is Control AndAlso Overlays.ContainsKey(DirectCast(Target, Control)) Then
            lbl = DirectCast(Overlays(DirectCast(Target, Control)).Controls(0), Label)
        End If
        If lbl Is Nothing Then Return
        lbl.Text = Text
        lbl.Refresh()
    End Sub

    ''' <summary>
    ''' Takes a control's overlay away, or closes a window from Create.
    ''' </summary>
    Public Shared Sub RemoveFrom(Target As Object)
        If TypeOf Target Is frmWaiting Then
            DirectCast(Target, frmWaiting).Dispose()
        ElseIf TypeOf Target Is Control AndAlso Overlays.ContainsKey(DirectCast(Target, Control)) Then
            Dim pnl = Overlays(DirectCast(Target, Control))
            Overlays.Remove(DirectCast(Target, Control))
            pnl.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Shows a busy window of its own; SetText and RemoveFrom take it like a control.
    ''' </summary>
    Public Shared Function Create() As frmWaiting
        Dim frm As New frmWaiting("Bitte warten...")
        frm.Show()
        frm.Refresh()
        Return frm
    End Function
End Class
