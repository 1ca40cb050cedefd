Partial Class frmMain
    Inherits System.Windows.Forms.Form
    Implements IMessageFilter

End Class
