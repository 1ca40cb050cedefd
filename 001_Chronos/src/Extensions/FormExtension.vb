Imports System.Runtime.CompilerServices

Namespace Extensions
Public Module FormExtension
#Region " Form-Load canceln "
    <Extension()> Public Sub CancelFormLoad(ByVal f As Form)
        ' Close is posted to the message queue and runs after the current handler, e.g. Load,
        ' returns.
        f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
    End Sub
#End Region

#Region " Form mit Warten auf Dialog sperren "
    ''' <summary>
    ''' Entsperrt das Formular
    ''' </summary>
    ''' <param name="f">[IN] Das Formular, welches entsperrt werden soll</param>
    <Extension()> Public Sub UnlockForm(ByVal f As Form)
        ' Every top-level control is enabled, including ones that were disabled before LockForm.
        For Each ctrl As Control In f.Controls
            ctrl.Enabled = True
        Next
        f.Text = f.Text.Replace(" - Warte auf Dialog...", "")
    End Sub

    ''' <summary>
    ''' Sperrt das Formular
    ''' </summary>
    ''' <param name="f">[IN] Das Formular, welches gesperrt werden soll</param>
    <Extension()> Public Sub LockForm(ByVal f As Form)
        For Each ctrl As Control In f.Controls
            ctrl.Enabled = False
        Next
        ' UnlockForm removes exactly this suffix, so the two strings must match.
        f.Text &= " - Warte auf Dialog..."
    End Sub
#End Region

End Module
End Namespace
