' Builds and shows the application's dialogs: text input prompts, information and error messages,
' questions with two or three buttons, and a non-modal table viewer. Each short overload fills in
' defaults and forwards to one full version. That version creates a fresh form, maps the
' MessageImage value to a picture and a system sound, labels and wires the buttons, calls
' SizeForm, shows the form centered on screen and disposes it after it closes. The Exception
' overloads build an error report in prv_Exception and pass it to Information with the exception
' attached. That adds a stack-trace box and a closing handler that raises ReportException.
' UseTopMost and MessageTimeOut are read each time a form is built, so a change affects only
' dialogs opened afterwards.
Imports Base.MyExtensions
Imports Base.ShowMessage

Namespace ShowMessage
    Public Module ShowMessage
        ''' <summary>
        ''' Copied into the MessageTimeout of every form that Information builds, including
        ''' exception reports. Question forms never receive it.
        ''' </summary>
        Public MessageTimeOut As Integer

        Private prv_UseTopMost As Boolean = False
        ''' <summary>
        ''' Applied to the TopMost of every dialog built here; only the DebugTable viewer ignores
        ''' it.
        ''' </summary>
        Public Property UseTopMost() As Boolean
            Get
                Return prv_UseTopMost
            End Get
            Set(ByVal value As Boolean)
                prv_UseTopMost = value
            End Set
        End Property

        ''' <summary>
        ''' Captured once when the module initializes. It is used by every overload without a Title
        ''' argument and by every Question dialog, which has no title parameter at all.
        ''' </summary>
        Private ReadOnly DefaultTitle As String = CurrentApplication.Name

        ''' <summary>
        ''' The four system icons are converted to bitmaps once and shared by all dialogs, instead
        ''' of being converted on every call.
        ''' </summary>
        Private ReadOnly bmp_Error As Bitmap = SystemIcons.Error.ToBitmap
        Private ReadOnly bmp_Exclamation As Bitmap = SystemIcons.Exclamation.ToBitmap
        Private ReadOnly bmp_Information As Bitmap = SystemIcons.Information.ToBitmap
        Private ReadOnly bmp_Question As Bitmap = SystemIcons.Question.ToBitmap

        ''' <summary>
        ''' The shortest overload uses the info icon, an empty preset text, a limit of 32767
        ''' characters and the default title.
        ''' </summary>
        Public Function Inputbox(ByVal Text As String) As InputBoxResult
            Return Inputbox(Text, MessageImage.Info, "", 32767, DefaultTitle)
        End Function
        Public Function Inputbox(ByVal Text As String, ByVal Icon As MessageImage) As InputBoxResult
            Return Inputbox(Text, Icon, "", 32767, DefaultTitle)
        End Function
        Public Function Inputbox(ByVal Text As String, ByVal Icon As MessageImage, ByVal MaxLength As Integer) As InputBoxResult
            Return Inputbox(Text, Icon, "", MaxLength, DefaultTitle)
        End Function
        Public Function Inputbox(ByVal Text As String, ByVal Icon As MessageImage, ByVal DefaultValue As String) As InputBoxResult
            Return Inputbox(Text, Icon, DefaultValue, 32767, DefaultTitle)
        End Function
        Public Function Inputbox(ByVal Text As String, ByVal Icon As MessageImage, ByVal DefaultValue As String, ByVal MaxLength As Integer) As InputBoxResult
            Return Inputbox(Text, Icon, DefaultValue, MaxLength, DefaultTitle)
        End Function

        ''' <summary>
        ''' Abbrechen is cmd1 (Cancel) and OK is cmd2 (OK). Result is read from the form whichever
        ''' button closed it, so callers should test DialogResult before trusting Result.
        ''' </summary>
        Public Function Inputbox(ByVal Text As String, ByVal Icon As MessageImage, ByVal DefaultValue As String, ByVal MaxLength As Integer,
                                 ByVal Title As String) As InputBoxResult
            Dim frm As New frmInputForm
            frm.TopMost = UseTopMost
            frm.MaxLength = MaxLength
            frm.txtInput.Text = DefaultValue
            frm.Text = Title

            ' A MessageImage value matched by no case leaves picImage as it was; no sound is set
            ' for input prompts.
            Select Case Icon
                Case MessageImage.Exclamation
                    frm.picImage.Image = bmp_Exclamation
                Case MessageImage.Question
                    frm.picImage.Image = bmp_Question
                Case MessageImage.Critical
                    frm.picImage.Image = bmp_Error
                Case MessageImage.Info
                    frm.picImage.Image = bmp_Information
                Case MessageImage.Security
                    frm.picImage.Image = My.Resources.Lock
                Case MessageImage.UnderConstruction
                    frm.picImage.Image = My.Resources.UnderConstruction
            End Select

            frm.cmd1.Visible = True
            frm.cmd1.Text = "Abbrechen"
            frm.cmd1.DialogResult = DialogResult.Cancel

            frm.lblText.Text = Text
            frm.cmd2.Visible = True
            frm.cmd2.Text = "OK"
            frm.cmd2.DialogResult = DialogResult.OK
            frm.SizeForm()

            frm.StartPosition = FormStartPosition.CenterScreen

            ' ShowDialog blocks until the form closes. Result is read after that but before
            ' Dispose, while the form still exists.
            Dim ret As New InputBoxResult With {.DialogResult = frm.ShowDialog(), .Result = frm.Result}
            frm.Dispose()
            Return ret
        End Function

        ''' <summary>
        ''' With no icon or title given, the dialog uses the info icon and the default title, and
        ''' has no exception, so it has only an OK button.
        ''' </summary>
        Public Function Information(ByVal Text As String) As DialogResult
            Return Information(Text, MessageImage.Info, DefaultTitle)
        End Function

        Public Function Information(ByVal Text As String, ByVal Icon As MessageImage) As DialogResult
            Return Information(Text, Icon, DefaultTitle)
        End Function

        ''' <summary>
        ''' Raised when an information dialog that carries an exception closes. Subscribers get the
        ''' form title as Description, the message text as Msg, and the exception.
        ''' </summary>
        Public Event ReportException As ReportExceptionEventHandler
        Public Delegate Sub ReportExceptionEventHandler(e As SendExceptionArgs)
        ''' <summary>
        ''' The raising code sets only Description, Msg and Exception; Stacktrace is left unset.
        ''' </summary>
        Public Class SendExceptionArgs
            Inherits EventArgs

            Private _Description As String
            Public Property Description As String
                Get
                    Return _Description
                End Get
                Set
                    _Description = Value
                End Set
            End Property

            Private _Msg As String
            Public Property Msg As String
                Get
                    Return _Msg
                End Get
                Set
                    _Msg = Value
                End Set
            End Property
            Private _Stacktrace As String
            Public Property Stacktrace As String
                Get
                    Return _Stacktrace
                End Get
                Set
                    _Stacktrace = Value
                End Set
            End Property
            Private _Exception As Exception
            Public Property Exception As Exception
                Get
                    Return _Exception
                End Get
                Set
                    _Exception = Value
                End Set
            End Property
        End Class
        ''' <summary>
        ''' Re-entry guard. While a ReportException subscriber runs, any other exception dialog that
        ''' closes (for example one the subscriber shows) skips reporting instead of raising the
        ''' event again.
        ''' </summary>
        Private ReportingException As Boolean = False


        ''' <summary>
        ''' Without ex, only OK is shown and returns DialogResult.OK. With ex, cmd1 becomes Weiter
        ''' (still OK) and cmd2 becomes Beenden (Abort), the stack-trace box is filled and offered,
        ''' and OnExFormClosed is attached to the form.
        ''' </summary>
        Public Function Information(ByVal Text As String, ByVal Icon As MessageImage, ByVal Title As String, Optional ByVal ex As Exception = Nothing) As DialogResult
            Dim frm As New frmMsgForm
            frm.TopMost = UseTopMost
            frm.PrintButtonVisible = False
            frm.Text = Title
            frm.MessageTimeout = MessageTimeOut

            ' Critical is the only image that also shows the print button. The same mapping is
            ' repeated in Question, so a change here has to be made there too.
            Select Case Icon
                Case MessageImage.Exclamation
                    frm.picImage.Image = bmp_Exclamation
                    frm.Sound = System.Media.SystemSounds.Exclamation
                Case MessageImage.Question
                    frm.picImage.Image = bmp_Question
                    frm.Sound = System.Media.SystemSounds.Question
                Case MessageImage.Critical
                    frm.picImage.Image = bmp_Error
                    frm.Sound = System.Media.SystemSounds.Hand
                    frm.PrintButtonVisible = True
                Case MessageImage.Info
                    frm.picImage.Image = bmp_Information
                    frm.Sound = System.Media.SystemSounds.Asterisk
                Case MessageImage.Security
                    frm.picImage.Image = My.Resources.Lock
                    frm.Sound = System.Media.SystemSounds.Beep
                Case MessageImage.UnderConstruction
                    frm.picImage.Image = My.Resources.UnderConstruction
                    frm.Sound = System.Media.SystemSounds.Asterisk
            End Select

            frm.lblText.Text = Text

            ' Information dialogs have no separate question line, so it is cleared.
            frm.lblQuestion.Text = ""

            frm.cmd1.Visible = True
            frm.cmd1.Text = "OK"
            frm.cmd1.DialogResult = DialogResult.OK
            frm.cmd2.Visible = False
            frm.cmd3.Visible = False

            If Not ex Is Nothing Then
                frm.Exception = ex
                frm.cmd2.Text = "Beenden"
                frm.cmd2.DialogResult = DialogResult.Abort
                frm.cmd2.Visible = True

                frm.cmd1.Text = "Weiter"
                frm.cmd1.DialogResult = DialogResult.OK

                frm.ckErrDetails.Visible = True
                ' Only the exception and its direct inner exception contribute stack traces;
                ' deeper inner exceptions add nothing here.
                frm.rtxtStacktrace.Text = "Stacktrace:" & Environment.NewLine & ex.StackTrace
                If Not ex.InnerException Is Nothing Then
                    frm.rtxtStacktrace.Text &= Environment.NewLine & Environment.NewLine & "Inner Stacktrace:" & Environment.NewLine & ex.InnerException.StackTrace
                End If
                ' Attached only to this form instance. It runs while the form closes, before
                ' ShowDialog returns and before the Dispose below.
                AddHandler frm.FormClosed, AddressOf OnExFormClosed
            End If

            frm.SizeForm()

            frm.StartPosition = FormStartPosition.CenterScreen
            Dim dr As DialogResult = frm.ShowDialog
            frm.Dispose()
            Return dr
        End Function

        ''' <summary>
        ''' Reports the exception first, then kills the current process if the user chose Beenden
        ''' (Abort). In that case ShowDialog never returns to the caller. Any exception thrown by a
        ''' subscriber is swallowed, so closing and the Abort check always proceed.
        ''' </summary>
        Private Sub OnExFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
            If Not ReportingException AndAlso TypeOf sender Is frmMsgForm Then
                Try
                    ReportingException = True
                    Dim frm As frmMsgForm = sender
                    RaiseEvent ReportException(New SendExceptionArgs With {.Description = frm.Text, .Msg = frm.lblText.Text,
                                       .Exception = frm.Exception})
                Catch ex As Exception
                    ' do nothing
                Finally
                    ReportingException = False
                End Try
            End If

            ' This check also runs when reporting was skipped because of the re-entry guard.
            With DirectCast(sender, Form)
                If .DialogResult = DialogResult.Abort Then
                    Dim pr = Process.GetCurrentProcess
                    pr.Kill()
                End If

            End With
        End Sub

        ''' <summary>
        ''' The shorter overloads use OK as default button, the question icon and empty button
        ''' texts; empty texts keep the labels chosen per Buttons.
        ''' </summary>
        Public Function Question(ByVal Text As String, ByVal strQuestion As String, ByVal Buttons As MessageButtons) As DialogResult
            Return Question(Text, strQuestion, Buttons, MessageDefaultButton.OK, MessageImage.Question, "", "", "")
        End Function
        Public Function Question(ByVal Text As String, ByVal strQuestion As String, ByVal Buttons As MessageButtons, ByVal DefaultButton As MessageDefaultButton) As DialogResult
            Return Question(Text, strQuestion, Buttons, DefaultButton, MessageImage.Question, "", "", "")
        End Function
        Public Function Question(ByVal Text As String, ByVal strQuestion As String, ByVal Buttons As MessageButtons, ByVal DefaultButton As MessageDefaultButton, ByVal Icon As MessageImage) As DialogResult
            Return Question(Text, strQuestion, Buttons, DefaultButton, Icon, "", "", "")
        End Function
        ''' <summary>
        ''' ButtonText3, ButtonText2 and ButtonText1 override the labels of cmd3, cmd2 and cmd1.
        ''' They must not be Nothing, because their Length is read directly. The title is always the
        ''' default title.
        ''' </summary>
        Public Function Question(ByVal Text As String, ByVal strQuestion As String, ByVal Buttons As MessageButtons,
                                ByVal DefaultButton As MessageDefaultButton, ByVal Icon As MessageImage, ByVal ButtonText3 As String,
                                ByVal ButtonText2 As String, ByVal ButtonText1 As String) As DialogResult
            Dim frm As New frmMsgForm
            frm.TopMost = UseTopMost
            frm.PrintButtonVisible = False

            Select Case Icon
                Case MessageImage.Exclamation
                    frm.picImage.Image = bmp_Exclamation
                    frm.Sound = System.Media.SystemSounds.Exclamation
                Case MessageImage.Question
                    frm.picImage.Image = bmp_Question
                    frm.Sound = System.Media.SystemSounds.Question
                Case MessageImage.Critical
                    frm.picImage.Image = bmp_Error
                    frm.Sound = System.Media.SystemSounds.Hand
                    frm.PrintButtonVisible = True
                Case MessageImage.Info
                    frm.picImage.Image = bmp_Information
                    frm.Sound = System.Media.SystemSounds.Asterisk
                Case MessageImage.Security
                    frm.picImage.Image = My.Resources.Lock
                    frm.Sound = System.Media.SystemSounds.Beep
                Case MessageImage.UnderConstruction
                    frm.picImage.Image = My.Resources.UnderConstruction
                    frm.Sound = System.Media.SystemSounds.Asterisk
            End Select

            frm.Text = DefaultTitle
            frm.lblText.Text = Text
            frm.lblQuestion.Text = strQuestion

            ' The cancelling or negative choice always sits on cmd1 and the affirmative one on the
            ' highest visible button. For YesNoCancel that gives cmd1 Abbrechen, cmd2 Nein and
            ' cmd3 Ja.
            Select Case Buttons
                Case MessageButtons.ContinueCancel
                    frm.cmd1.Visible = True
                    frm.cmd1.Text = "Abbrechen"
                    frm.cmd1.DialogResult = DialogResult.Cancel

                    frm.cmd2.Visible = True
                    frm.cmd2.Text = "Weiter"
                    frm.cmd2.DialogResult = DialogResult.OK

                    frm.cmd3.Visible = False

                Case MessageButtons.YesNo

                    frm.cmd1.Visible = True
                    frm.cmd1.Text = "Nein"
                    frm.cmd1.DialogResult = DialogResult.No

                    frm.cmd2.Visible = True
                    frm.cmd2.Text = "Ja"
                    frm.cmd2.DialogResult = DialogResult.Yes

                    frm.cmd3.Visible = False

                Case MessageButtons.OkOnly
                    frm.cmd1.Visible = True
                    frm.cmd1.Text = "OK"
                    frm.cmd1.DialogResult = DialogResult.OK

                    frm.cmd2.Visible = False
                    frm.cmd3.Visible = False

                Case MessageButtons.YesNoCancel
                    frm.cmd1.Visible = True
                    frm.cmd1.Text = "Abbrechen"
                    frm.cmd1.DialogResult = DialogResult.Cancel

                    frm.cmd2.Visible = True
                    frm.cmd2.Text = "Nein"
                    frm.cmd2.DialogResult = DialogResult.No

                    frm.cmd3.Visible = True
                    frm.cmd3.Text = "Ja"
                    frm.cmd3.DialogResult = DialogResult.Yes

            End Select

            ' Custom labels are cut to at most 10 characters; "Speichern unter" (15 characters)
            ' becomes "Speichern ". A text given for a hidden button is set but not shown.
            If ButtonText1.Length > 0 Then frm.cmd1.Text = ButtonText1.Substring(0, Math.Min(10, ButtonText1.Length))
            If ButtonText2.Length > 0 Then frm.cmd2.Text = ButtonText2.Substring(0, Math.Min(10, ButtonText2.Length))
            If ButtonText3.Length > 0 Then frm.cmd3.Text = ButtonText3.Substring(0, Math.Min(10, ButtonText3.Length))

            ' AcceptButton decides which button Enter triggers. For YesNoCancel, the defaults
            ' Continue and OK match no case, so no AcceptButton is set. For the other layouts, Yes
            ' and Continue pick cmd2 and every other default picks cmd1.
            Select Case Buttons
                Case MessageButtons.YesNoCancel
                    Select Case DefaultButton
                        Case MessageDefaultButton.Yes
                            frm.AcceptButton = frm.cmd3
                        Case MessageDefaultButton.No
                            frm.AcceptButton = frm.cmd2
                        Case MessageDefaultButton.Cancel
                            frm.AcceptButton = frm.cmd1
                    End Select
                Case MessageButtons.ContinueCancel, MessageButtons.YesNo, MessageButtons.OkOnly
                    Select Case DefaultButton
                        Case MessageDefaultButton.Yes, MessageDefaultButton.Continue
                            frm.AcceptButton = frm.cmd2
                        Case MessageDefaultButton.No, MessageDefaultButton.Cancel, MessageDefaultButton.OK
                            frm.AcceptButton = frm.cmd1
                    End Select
            End Select


            frm.SizeForm()

            frm.StartPosition = FormStartPosition.CenterScreen
            Dim dr As DialogResult = frm.ShowDialog
            frm.Dispose()
            Return dr
        End Function

        ''' <summary>
        ''' The short overloads default to the Critical icon, an empty description and
        ''' StackFrameCount 0, which names the code that called the overload.
        ''' </summary>
        Public Function [Exception](ByVal Except As Exception) As DialogResult
            Return prv_Exception(Except, "", MessageImage.Critical, 0)
        End Function

        Public Function [Exception](ByVal Except As Exception, ByVal strDescription As String) As DialogResult
            Return prv_Exception(Except, strDescription, MessageImage.Critical, 0)
        End Function

        Public Function [Exception](ByVal Except As Exception, ByVal StackFrameCount As Integer) As DialogResult
            Return prv_Exception(Except, "", MessageImage.Critical, StackFrameCount)
        End Function

        Public Function [Exception](ByVal Except As Exception, ByVal strDescription As String, ByVal Icon As MessageImage) As DialogResult
            Return prv_Exception(Except, strDescription, Icon, 0)
        End Function

        Public Function [Exception](ByVal Except As Exception, ByVal strDescription As String, ByVal StackFrameCount As Integer) As DialogResult
            Return prv_Exception(Except, strDescription, MessageImage.Critical, StackFrameCount)
        End Function

        ''' <summary>
        ''' Builds a German error report line by line and hands it to Information together with the
        ''' exception. The report holds the optional description, the calling type and method, the
        ''' file and line of each frame, the exception type and message, up to two levels of inner
        ''' exceptions, and the Data entries. Choosing Beenden ends the process through
        ''' OnExFormClosed or, failing that, through Environment.Exit below.
        ''' </summary>
        Private Function prv_Exception(ByVal ex As Exception, ByVal strDescription As String,
                                          ByVal Icon As MessageImage, ByVal StackFrameCount As Integer) As DialogResult
            Dim strFull As New System.Text.StringBuilder

            If strDescription.Length > 0 Then
                strFull.AppendLine(strDescription)
                strFull.AppendLine()
            End If
            ' Frame 0 is this method and frame 1 the public overload, so 2 selects its caller.
            ' StackFrameCount shifts this: 1 gives the overload, and -1 gives the caller's caller.
            ' A frame past the top of the stack (a handler the runtime calls) has no method.
            Dim sf As New System.Diagnostics.StackFrame(2 - StackFrameCount)
            If sf.GetMethod IsNot Nothing Then
                strFull.AppendLine("Objekt: " & sf.GetMethod.DeclaringType.Name)
                strFull.AppendLine("Methode: " & sf.GetMethod.Name)
            End If

            ' The True argument asks for file and line details. GetFrames returns Nothing for an
            ' exception that carries no trace, so an empty array is used instead.
            Dim frames() As StackFrame = If((New StackTrace(ex, True)).GetFrames(), New StackFrame() {})

            For Each x As StackFrame In frames
                If (x.GetFileLineNumber() > 0) Then
                    strFull.AppendLine(String.Format("Datei: {0}, Zeile: {1}", IO.Path.GetFileName(x.GetFileName), x.GetFileLineNumber.ToString))
                End If
            Next

            ' Select Case True runs the first branch whose type test succeeds. The MySQL branch
            ' prints the type name and the message like the default branch, only under different
            ' labels.
            Select Case True
                Case TypeOf ex Is DataException
                    Dim dex As DataException = ex
                    strFull.AppendLine("Datenbankfehler: " & dex.Message)
                Case TypeOf ex Is System.Runtime.InteropServices.COMException
                    Dim dex As System.Runtime.InteropServices.COMException = ex
                    strFull.AppendLine("COM-Fehler: " & dex.Message)
                Case TypeOf ex Is MySql.Data.MySqlClient.MySqlException
                    Dim dex As MySql.Data.MySqlClient.MySqlException = ex
                    strFull.AppendLine("MySql-Fehler: " & dex.GetType.ToString)
                    strFull.AppendLine("Beschreibung: " & dex.Message)
                Case Else
                    strFull.AppendLine("Fehlertyp: " & ex.GetType.ToString)
                    strFull.AppendLine("Beschreibung: " & ex.Message)
            End Select

            If Not ex.InnerException Is Nothing Then
                strFull.AppendLine()
                strFull.AppendLine("Inner-Fehlertyp: " & ex.InnerException.GetType.ToString)
                strFull.AppendLine("Inner-Beschreibung: " & ex.InnerException.Message)

                If Not ex.InnerException.InnerException Is Nothing Then
                    strFull.AppendLine()
                    strFull.AppendLine("Inner2-Fehlertyp: " & ex.InnerException.InnerException.GetType.ToString)
                    strFull.AppendLine("Inner2-Beschreibung: " & ex.InnerException.InnerException.Message)
                End If
            End If

            ' Each Data entry goes on its own indented line. Convert.ToString turns a Nothing
            ' value into an empty string rather than failing.
            If Not ex.Data Is Nothing AndAlso ex.Data.Count > 0 Then
                strFull.AppendLine()
                strFull.Append("Detailinformationen:")

                Dim DE As IDictionaryEnumerator = ex.Data.GetEnumerator
                Do While DE.MoveNext
                    Dim de_as As System.Collections.DictionaryEntry = DE.Current

                    strFull.AppendLine()
                    strFull.AppendFormat("    {0} : {1}", de_as.Key.ToString, Convert.ToString(de_as.Value))

                Loop
            End If

            ' Passing ex is what adds the Beenden button, the stack-trace box and the
            ' ReportException handler.
            Dim dr As DialogResult = Information(strFull.ToString, Icon, DefaultTitle, ex)

            If dr = DialogResult.Abort Then
                Environment.Exit(0)
            End If

            Return dr
        End Function

        ''' <summary>
        ''' Shown modelessly and not disposed here, so the viewer stays open while the caller
        ''' continues. UseTopMost is not applied to it.
        ''' </summary>
        Public Sub DebugTable(ByVal DataSource As Object)
            Dim frm As New frmDebugTable
            frm.Datasource = DataSource
            frm.Show()
        End Sub

#Region "Standard Questions"
        ''' <summary>
        ''' YesNoCancel with Cancel as default, so Enter selects Abbrechen. Callers get Yes, No or
        ''' Cancel.
        ''' </summary>
        Public Function SaveChanges() As DialogResult
            Return Question("Änderungen wurden nicht gespeichert.", "Möchten Sie nun speichern?", MessageButtons.YesNoCancel, MessageDefaultButton.Cancel)
        End Function

        Public Function SaveChanges(ByVal Description As String) As DialogResult
            Return Question(Description, "Möchten Sie nun speichern?", MessageButtons.YesNoCancel, MessageDefaultButton.Cancel)
        End Function

        ''' <summary>
        ''' True only for Ja. Nein, pressing Enter (the default is Nein) and closing the window all
        ''' give False.
        ''' </summary>
        Public Function ConfirmDelete() As Boolean
            Return Question("Um mit dem Löschen fortzufahren, bestätigen Sie bitte mit 'Ja'.",
                            "Möchten Sie wirklich löschen?", MessageButtons.YesNo, MessageDefaultButton.No) = DialogResult.Yes
        End Function
        Public Function ConfirmDelete(ByVal Description As String) As Boolean
            Return Question(Description, "Möchten Sie wirklich löschen?", MessageButtons.YesNo, MessageDefaultButton.No) = DialogResult.Yes
        End Function

        ''' <summary>
        ''' Uses the Security image, which shows the lock picture and plays the Beep sound.
        ''' </summary>
        Public Function AccessDenied() As DialogResult
            Return Information("Sie haben nicht die nötigen Rechte für diesen Vorgang. " & Environment.NewLine &
                               Environment.NewLine & "Bitte wenden Sie sich an den Administrator Ihres Betriebes.", MessageImage.Security)
        End Function

        Public Function LicenseMissing(ByVal modulName As String) As DialogResult
            Return Information(String.Format("Sie haben nicht die geeignete Lizenz um das Modul '{0}' zu verwenden.", modulName) &
                               Environment.NewLine & Environment.NewLine & "Bitte wenden Sie sich an den Administrator Ihres Betriebes.",
                               MessageImage.Security)
        End Function

        Public Function UnderConstruction() As DialogResult
            Return Information("Diese Funktion befindet sich noch in der Entwicklung und steht Ihnen in Kürze zur Verfügung.", MessageImage.UnderConstruction)
        End Function
#End Region

        ''' <summary>
        ''' Opens an exception, an information and a question dialog in turn. The exception dialog
        ''' appears only if the TextBox code inside Try throws.
        ''' </summary>
        Public Sub TestSomeMessages()
            Try
                Dim t As New TextBox()
                t.Text = "12312"
            Catch ex As Exception
                ShowMessage.Exception(ex, "TEST")
            End Try

            Information("TEST", MessageImage.Exclamation, "TITLE")

            Question("Question", "Genaue Frage hier einfügen?", MessageButtons.YesNoCancel, MessageDefaultButton.Yes, MessageImage.Info)

        End Sub
    End Module
End Namespace
