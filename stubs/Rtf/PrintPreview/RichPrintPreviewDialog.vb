' Stand-in for the outside Rtf print helper library (no registry serves it): the preview dialog frmMail shows a
' RichTextBoxDocument in (Document, ShowDialog), written from that caller. The framework's print preview with
' its print button does the work; this one opens large and smoothed.
Namespace PrintPreview
    Public Class RichPrintPreviewDialog
        Inherits PrintPreviewDialog

        Public Sub New()
            UseAntiAlias = True
            Size = New Size(800, 900)
            StartPosition = FormStartPosition.CenterParent
        End Sub
    End Class
End Namespace
