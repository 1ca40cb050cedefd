Imports System.Threading

Friend Class PrintDialogAsync

    Public Event BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
    Public Event PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
    Public Event PrintDialogClosed()

    ''' <summary>
    ''' Used by both the preview and the direct print. Its BeginPrint and PrintPage events are
    ''' re-raised, so callers draw the pages through this class's events.
    ''' </summary>
    Public WithEvents PrintDocument As New Printing.PrintDocument
    Private myparent As Form
    Public Sub New(ByVal parent As Form)

        myparent = parent
        PrintDocument.DocumentName = "ApoTimer Dokument"

    End Sub

    Public Sub New(ByVal parent As Form, Landscape As Boolean)

        myparent = parent
        PrintDocument.DefaultPageSettings.Landscape = Landscape
        PrintDocument.DocumentName = "ApoTimer Dokument"

    End Sub

    ''' <summary>
    ''' Starts a new thread that calls ShowPrintDialog and returns immediately. The dialog itself
    ''' still runs on the parent form's UI thread through Invoke.
    ''' </summary>
    Public Sub ShowPrintDialogAsync()
        Dim thread As Thread
        thread = New Thread(AddressOf ShowPrintDialog)
        thread.Start()
    End Sub

    Private Sub ShowPrintDialog()
        If myparent Is Nothing Then
            Base.ShowMessage.ShowMessage.Information("Kein Parent für PrintDialogAsync gefunden. Kein Invoke möglich. Druck abgebrochen.", Base.MessageImage.Information)
            Return
        End If

        ' Invoke blocks the worker thread until the marshalled call finishes, including the modal
        ' dialogs. The recursive call then passes this check on the UI thread.
        If myparent.InvokeRequired Then
            myparent.Invoke(Sub()
                                ShowPrintDialog()
                            End Sub)
            Return
        End If

        Using printDlg = New PrintDialog
            printDlg.UseEXDialog = True
            printDlg.AllowSomePages = False

            printDlg.Document = PrintDocument

            ' If the user clicks ‘OK’ then…
            If printDlg.ShowDialog(myparent) = DialogResult.OK Then

                ' Choosing all pages opens a maximised preview at 100% zoom, and printing is done
                ' from there. A page range prints directly. Any other range, such as a selection,
                ' does nothing.
                Select Case printDlg.PrinterSettings.PrintRange
                    Case Printing.PrintRange.AllPages
                        Dim previewDialog = New PrintPreviewDialog With {
                           .Document = printDlg.Document,
                        .WindowState = FormWindowState.Maximized
                    }
                        previewDialog.Document.PrinterSettings = printDlg.PrinterSettings
                        previewDialog.Document.PrinterSettings.Copies = printDlg.PrinterSettings.Copies
                        previewDialog.PrintPreviewControl.Zoom = 1

                        previewDialog.ShowDialog(myparent)
                        previewDialog.Dispose()
                    Case Printing.PrintRange.SomePages
                        printDlg.Document = printDlg.Document
                        printDlg.Document.Print()
                End Select

            End If
            ' Raised on the UI thread whether or not the user confirmed, before the dialog is
            ' disposed.
            RaiseEvent PrintDialogClosed()

        End Using

    End Sub

    Private Sub PrintDocument_BeginPrint(sender As Object, e As Printing.PrintEventArgs) Handles PrintDocument.BeginPrint
        RaiseEvent BeginPrint(sender, e)

    End Sub

    Private Sub MyPrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument.PrintPage

        RaiseEvent PrintPage(sender, e)

    End Sub


End Class
