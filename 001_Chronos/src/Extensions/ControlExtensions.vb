' Extension methods for WinForms controls that pause and resume repainting through the Win32
' WM_SETREDRAW message, colour text by numeric sign, shrink fonts to fit, and show or hide a
' balloon tip. The balloon methods keep the open BalloonTip in the control's Tag, so Tag must not
' be used for anything else while a tip may be shown. ShowBalloonTip always closes an existing tip
' before creating a new one. SuspendDrawing and ResumeDrawing belong together around bulk updates.
Imports System.Runtime.CompilerServices

Namespace Extensions
Public Module ControlExtensions
    ''' <summary>
    ''' With WM_SETREDRAW, a wParam of 0 stops repainting and 1 restarts it.
    ''' </summary>
    Private Const WM_SETREDRAW = 11

    Private Declare Ansi Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    <Extension()> Public Sub SuspendDrawing(ByVal target As Control)
        SendMessage(target.Handle, WM_SETREDRAW, 0, 0)
    End Sub

    <Extension()> Public Sub ResumeDrawing(ByVal target As Control)
        ResumeDrawing(target, True)
    End Sub

    ''' <summary>
    ''' Re-enabling redraw does not repaint what changed in the meantime, so Refresh forces an
    ''' immediate repaint when redraw is True.
    ''' </summary>
    <Extension()> Public Sub ResumeDrawing(ByVal target As Control, ByVal redraw As Boolean)
        SendMessage(target.Handle, WM_SETREDRAW, 1, 0)

        If redraw Then
            target.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Setzt die Vordergruündfarbe abhängig von Wert des Textfeldes
    ''' </summary>
    ''' <param name="target">[IN] Das Textfeld</param>
    <Extension()> Public Sub SetForeColorByNumericContent(ByVal target As Control)
        ' CDbl throws for empty or non-numeric text such as "" or "abc"; a value of zero gets the
        ' normal colour.
        Dim value As Double = CDbl(target.Text)

        If value < 0 Then
            target.ForeColor = ColorTable.Foreground.Textbox_NegativeValues
        Else
            target.ForeColor = ColorTable.Foreground.Textbox_Normal
        End If
    End Sub

    ''' <summary>
    ''' Reduziert die Textgröße (mindestens auf 7), bis Der text in das Textfeld passt.
    ''' </summary>
    ''' <param name="target">[IN] Das Textfeld, in welches der Text eingepasst werden soll</param>
    <Extension()> Public Sub TextShrinkToFit(target As Control)
        ' Each pass shrinks the font by one point and measures again, until the text fits inside
        ' the size minus margins or the next size would fall below 7. For example, a 10pt font
        ' that only fits at 8pt goes to 9, then 8, then stops. Intermediate fonts are disposed,
        ' but the original is not, and the new font takes only name and size, so styles such as
        ' bold are lost.
        Dim neu As Font = CType(target.Font, Font)
        Dim bChanged As Boolean
        Dim length As SizeF = Base.Extensions.MeasureString(target.Text, neu)

        While ((target.Width - target.Margin.Left - target.Margin.Right) <= length.Width) OrElse
                ((target.Height - target.Margin.Top - target.Margin.Bottom) <= length.Height)

            Dim smaller As New Font(neu.Name, neu.Size - 1)

            If smaller.Size < 7 Then
                smaller.Dispose()
                Exit While
            End If

            If bChanged Then neu.Dispose()
            neu = smaller
            bChanged = True
            length = Base.Extensions.MeasureString(target.Text, neu)
        End While

        ' The font is replaced only if at least one smaller size was accepted.
        If bChanged Then target.Font = neu
    End Sub

    <Extension()> Public Sub HideBalloonTip(ByVal c As Control)
        If c.Tag IsNot Nothing AndAlso TypeOf c.Tag Is BalloonTip Then
            ' TextBoxes show errors through the background colour and other controls through the
            ' foreground colour, so this reset mirrors what ShowBalloonTip sets.
            If TypeOf c Is TextBox Then
                If c.BackColor <> ColorTable.Background.Textbox_Normal Then c.BackColor = ColorTable.Background.Textbox_Normal
            Else
                If c.ForeColor <> ColorTable.Foreground.Textbox_Normal Then c.ForeColor = ColorTable.Foreground.Textbox_Normal
            End If

            With DirectCast(c.Tag, BalloonTip)
                .Close()
            End With
            c.Tag = Nothing
        End If
    End Sub

    <Extension()> Public Sub ShowBalloonTip(c As Control, Message As String)
        ShowBalloonTip(c, Message, "Hinweis", BalloonTip.ICON.INFO)
    End Sub

    <Extension()> Public Sub ShowBalloonTip(c As Control, Message As String, Title As String,
                                            icon As BalloonTip.ICON)

        ' Anchors the tip at 90% of the width and half the height, e.g. (180, 10) for a 200 by 20
        ' control.
        Dim point As Point = New Point(CInt(c.Width * 0.9), CInt(c.Height * 0.5))

        HideBalloonTip(c)

        If TypeOf c Is TextBox Then
            If c.BackColor <> ColorTable.Background.Textbox_Error Then c.BackColor = ColorTable.Background.Textbox_Error
        Else
            c.BackColor = c.BackColor
            If c.ForeColor <> ColorTable.Foreground.Textbox_Error Then c.ForeColor = ColorTable.Foreground.Textbox_Error
        End If

        ' Storing the tip in Tag lets a later HideBalloonTip find and close it.
        c.Tag = New BalloonTip(Title, Message, c, icon, 5000, point)
    End Sub
End Module
End Namespace
