' Sends SMS messages through an HTTP gateway, using the login data stored for the current company.
' CheckLogin reads the user name and password into the shared fields. If none are stored, it
' offers to open the company form on the SMS tab. The public Send builds a GET URL from those
' shared credentials, the recipient and the escaped text. The private Send issues that request
' only when both credentials are non-empty. CheckLogin therefore has to succeed before sending;
' otherwise Send returns a German error text in place of the gateway's response.
Imports Base.Web

Public Class ApoSMS
    'SMS Login | Landet in der Betriebstabelle
    Private Shared prv_strUser As String = ""
    Private Shared prv_strPWD As String = ""
    ''' <summary>
    ''' Set once from CurrentUser.CompanyID when the class is first used. CheckLogin does not read
    ''' it; it queries CurrentUser.CompanyID directly.
    ''' </summary>
    Private Shared prv_FirmaID As Integer = CurrentUser.CompanyID

    Public Shared Property _strUser() As String
        Get
            Return prv_strUser
        End Get
        Set(ByVal value As String)
            prv_strUser = value
        End Set
    End Property

    Public Shared Property _strPWD() As String
        Get
            Return prv_strPWD
        End Get
        Set(ByVal value As String)
            prv_strPWD = value
        End Set
    End Property

    Public Shared Property _FirmaID() As Integer
        Get
            Return prv_FirmaID
        End Get
        Set(ByVal value As Integer)
            prv_FirmaID = value
        End Set
    End Property

    Public Shared Function CheckLogin() As Boolean
        Dim dt As DataTable = Chronos.Query.Firma.mdlQuery_Firma.GetApoSMSLogin(CurrentUser.CompanyID)
        ' A login counts as present only if a row exists and its first column (the user) is not
        ' blank. Column 0 becomes the user and column 1 the password.
        If dt.Rows.Count > 0 AndAlso dt.Rows(0)(0).ToString.Trim.Length > 0 Then
            _strUser = dt.Rows(0)(0).ToString()
            _strPWD = dt.Rows(0)(1).ToString()
            Return True
        Else
            ' The default button is the second one (No). Whatever the answer, the method returns
            ' False, so the caller has to check again after the data is saved.
            If System.Windows.Forms.DialogResult.Yes = Base.ShowMessage.ShowMessage.Question("Kein ApoSMS-Login in Apothekendaten hinterlegt. ", "Möchten Sie die Zugangsdaten jetzt hinterlegen?", Base.MessageButtons.YesNo, Base.MessageDefaultButton.Button2) Then
                Dim frm As New Chronos.frmFirma
                frm.tcBetriebsstamm.SelectTab("tApoSMS")
                ' The form returned here is the one that receives the focus call, and it need not
                ' be the instance created above.
                frm = Chronos.GUI.mdlnterface.MDIParent.OpenMDIChild_Once(frm)
                frm.txtApoSMS_User.Focus()
            End If
            Return False
        End If
    End Function

    Private Shared Function Send(fullURL As String) As String
        ' The return value is either the gateway's response text or this fixed message, and both
        ' are plain strings.
        If _strUser.Length > 0 AndAlso _strPWD.Length > 0 Then
            Dim MyRequest As New HttpRequest(fullURL)
            Return MyRequest.ResponseText
        Else
            Return "Kein ApoSMS-User für Betrieb hinterlegt. (Modul ApoSMS.Send)"
        End If
    End Function

    Public Shared Function Send(Empfaenger As String, Message As String) As String
        ' The message is escaped, so that "&" or "#" in the text does not cut it short.
        Dim fullURL As String = String.Format(If(mdlConfig.URL_ApoSMS_Send = "", "https://www.ApoSMS.net/send.php", mdlConfig.URL_ApoSMS_Send) & "?action=send&dp=dll&us={0}&pa={1}&tl={2}&tx={3}", _strUser, _strPWD, Empfaenger, Uri.EscapeDataString(Message))
        Return Send(fullURL)
    End Function

End Class
