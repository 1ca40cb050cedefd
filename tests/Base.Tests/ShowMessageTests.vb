Imports Base.ShowMessage
Imports Xunit

' The dialogs are answered the way a user does: a click on the button with that text, or Enter.
Public Class ShowMessageTests

    <Fact>
    Public Sub ConfirmDeleteIsTrueOnlyForJa()
        ' Answer runs the dialog call and hands the opened form to the action; the click closes
        ' the form and lets the call return its result.
        Assert.True(TestSetup.Answer(Of frmMsgForm, Boolean)(Function() ShowMessage.ConfirmDelete(), Sub(f) TestSetup.ButtonWithText(f, "Ja").PerformClick()))
        Assert.False(TestSetup.Answer(Of frmMsgForm, Boolean)(Function() ShowMessage.ConfirmDelete(), Sub(f) TestSetup.ButtonWithText(f, "Nein").PerformClick()))
        ' Enter takes the default, Nein.
        Assert.False(TestSetup.Answer(Of frmMsgForm, Boolean)(Function() ShowMessage.ConfirmDelete(), Sub(f) f.AcceptButton.PerformClick()))
    End Sub

    <Fact>
    Public Sub SaveChangesOffersJaNeinAbbrechenWithAbbrechenAsDefault()
        ' SaveChanges returns the DialogResult itself: Ja gives Yes and Nein gives No.
        Assert.Equal(DialogResult.Yes, TestSetup.Answer(Of frmMsgForm, DialogResult)(Function() ShowMessage.SaveChanges(), Sub(f) TestSetup.ButtonWithText(f, "Ja").PerformClick()))
        Assert.Equal(DialogResult.No, TestSetup.Answer(Of frmMsgForm, DialogResult)(Function() ShowMessage.SaveChanges(), Sub(f) TestSetup.ButtonWithText(f, "Nein").PerformClick()))
        ' Enter presses Abbrechen, so the default answer is Cancel.
        Assert.Equal(DialogResult.Cancel, TestSetup.Answer(Of frmMsgForm, DialogResult)(Function() ShowMessage.SaveChanges(), Sub(f) f.AcceptButton.PerformClick()))
    End Sub

    ' Custom button texts replace the standard ones, cut to 10 characters.
    <Fact>
    Public Sub QuestionTakesCustomButtonTexts()
        ' The custom text 'Übernehmen!' has 11 characters; the cut to 10 drops the '!', which is
        ' why the button is looked up as 'Übernehmen'.
        Dim result = TestSetup.Answer(Of frmMsgForm, DialogResult)(
            Function() ShowMessage.Question("Text", "Frage?", MessageButtons.ContinueCancel, MessageDefaultButton.Continue, MessageImage.Question, "", "Übernehmen!", ""),
            Sub(f) TestSetup.ButtonWithText(f, "Übernehmen").PerformClick())
        ' The relabelled button keeps the Continue result, which reaches the caller as
        ' DialogResult.OK.
        Assert.Equal(DialogResult.OK, result)
    End Sub

    <Fact>
    Public Sub ExceptionDialogContinuesWithWeiterAndReportsTheException()
        ' The handler is kept in a variable so that the Finally block removes this same delegate
        ' from the Shared event; otherwise it would keep firing in later tests.
        Dim reported As ReportExceptionEventHandler = Nothing
        Dim args As SendExceptionArgs = Nothing
        reported = Sub(e) args = e
        AddHandler ShowMessage.ReportException, reported
        Try
            Dim ex As Exception = Nothing
            ' The exception is thrown and caught rather than only constructed, so it carries a
            ' stack trace.
            Try
                Throw New InvalidOperationException("kaputt")
            Catch thrown As InvalidOperationException
                ex = thrown
            End Try
            Dim result = TestSetup.Answer(Of frmMsgForm, DialogResult)(Function() ShowMessage.Exception(ex, "Beim Speichern"),
                                                                    Sub(f) TestSetup.ButtonWithText(f, "Weiter").PerformClick())
            Assert.Equal(DialogResult.OK, result)
            ' The event receives the very same exception object, and its Msg holds both the
            ' caller's text and the exception's message after 'Beschreibung: '.
            Assert.Same(ex, args.Exception)
            Assert.Contains("Beim Speichern", args.Msg)
            Assert.Contains("Beschreibung: kaputt", args.Msg)
        Finally
            RemoveHandler ShowMessage.ReportException, reported
        End Try
    End Sub

    ' The program's handler of unhandled exceptions reports its caller's caller (-1); when the runtime
    ' calls it, that frame lies past the top of the stack, and the dialog shows without Objekt/Methode.
    <Fact>
    Public Sub ExceptionDialogShowsWhenTheReportedFrameHasNoMethod()
        Dim text As String = Nothing
        ' A frame offset of -1000 points far past the top of the stack, as the runtime's call to
        ' the handler does, and the dialog must still open.
        Dim result = TestSetup.Answer(Of frmMsgForm, DialogResult)(Function() ShowMessage.Exception(New InvalidOperationException("kaputt"), "Unbehandelte Ausnahme: kaputt", -1000),
                                                                Sub(f)
                                                                    ' Passing True to Find searches nested child
                                                                    ' controls too, so lblText is found wherever the
                                                                    ' form places it.
                                                                    text = f.Controls.Find("lblText", True).Single.Text
                                                                    TestSetup.ButtonWithText(f, "Weiter").PerformClick()
                                                                End Sub)
        Assert.Equal(DialogResult.OK, result)
        Assert.StartsWith("Unbehandelte Ausnahme: kaputt", text)
        ' Without a frame there is no method to show, so the Objekt line is left out of the text.
        Assert.DoesNotContain("Objekt:", text)
    End Sub

    ' The security dialog shows Base's Lock image (an embedded resource).
    <Fact>
    Public Sub AccessDeniedShowsTheLockImage()
        Dim image As Image = Nothing
        Dim result = TestSetup.Answer(Of frmMsgForm, DialogResult)(Function() ShowMessage.AccessDenied(),
                                                                Sub(f)
                                                                    ' Single also fails the test unless the dialog holds
                                                                    ' exactly one PictureBox.
                                                                    image = f.Controls.OfType(Of PictureBox)().Single().Image
                                                                    TestSetup.ButtonWithText(f, "OK").PerformClick()
                                                                End Sub)
        Assert.Equal(DialogResult.OK, result)
        ' IsType checks the exact type, so both a missing image and any other image type fail
        ' here.
        Assert.IsType(Of Bitmap)(image)
    End Sub

    <Fact>
    Public Sub InputboxReturnsTextOnOkAndCancelOnAbbrechen()
        Dim ok = TestSetup.Answer(Of frmInputForm, InputBoxResult)(Function() ShowMessage.Inputbox("Ordnernamen eingeben:", MessageImage.Question, 25),
                                                                  Sub(f)
                                                                      ' Setting Text before the click stands in for the
                                                                      ' user's typing, and OK returns that text as Result.
                                                                      f.Controls.OfType(Of TextBox)().Single().Text = "Archiv"
                                                                      TestSetup.ButtonWithText(f, "OK").PerformClick()
                                                                  End Sub)
        Assert.Equal(DialogResult.OK, ok.DialogResult)
        Assert.Equal("Archiv", ok.Result)

        ' Called with only the prompt, Inputbox uses the defaults for its other parameters.
        Dim cancel = TestSetup.Answer(Of frmInputForm, InputBoxResult)(Function() ShowMessage.Inputbox("Ordnernamen eingeben:"),
                                                                      Sub(f) TestSetup.ButtonWithText(f, "Abbrechen").PerformClick())
        Assert.Equal(DialogResult.Cancel, cancel.DialogResult)
    End Sub
End Class
