Namespace Web
''' <summary>
''' Shared helpers for outgoing TLS connections: one widens the process-wide protocol list, the
''' others install a certificate callback that accepts valid certificates, whitelisted hosts, or
''' ones the user confirms.
''' </summary>
Public Class Security
	''' <summary>Just an alias for .Net 4 SslProtocols.Tls11</summary>
	Private Const _Tls11 As System.Security.Authentication.SslProtocols = System.Security.Authentication.SslProtocols.Tls11
	''' <summary>Just an alias for .Net 4.5 SecurityProtocolType.Tls11</summary>
	Private Const Tls11 As System.Net.SecurityProtocolType = Net.SecurityProtocolType.Tls11
	''' <summary>Just an alias for .Net 4 SslProtocols.Tls12</summary>
	Private Const _Tls12 As System.Security.Authentication.SslProtocols = System.Security.Authentication.SslProtocols.Tls12
	''' <summary>Just an alias for .Net 4.5 SecurityProtocolType.Tls12</summary>
	Private Const Tls12 As System.Net.SecurityProtocolType = Net.SecurityProtocolType.Tls12
	''' <summary>Just an alias for .Net 4 SslProtocols.Tls13</summary>
	Private Const _Tls13 As System.Security.Authentication.SslProtocols = CType(&H3000, System.Security.Authentication.SslProtocols)
	''' <summary>Just an alias for .Net 4.5 SecurityProtocolType.Tls13</summary>
	Private Const Tls13 As System.Net.SecurityProtocolType = CType(&H3000, Net.SecurityProtocolType)
	Public Shared Sub ActivateNewerTLS()
		' ServicePointManager.SecurityProtocol is process-wide, so this affects every later
		' connection of the process.
		System.Net.ServicePointManager.SecurityProtocol = CType((Net.SecurityProtocolType.Ssl3 Or Net.SecurityProtocolType.Tls Or Tls11 Or Tls12 Or Tls13), Net.SecurityProtocolType)
	End Sub
	''' <summary>
	''' Überspringt die Validierung des Serverzertifikats. 
	''' </summary>
	''' <remarks>Nur verwenden, wenn man sicher weiß was man tut.</remarks>
	Public Shared Sub SetDefaultServerCertificateValidationCallback()
		' "*" whitelists every host, so the callback accepts any certificate without asking.
		SetDefaultServerCertificateValidationCallback({"*"})
	End Sub
	''' <summary>
	''' Überspringt die Validierung des Serverzertifikats.
	''' </summary>
	''' <param name="dnsWhiteList">Aufzählung von erlaubten Domainnamen mit ungültigem Serverzertifikat.</param>
	Public Shared Sub SetDefaultServerCertificateValidationCallback(ParamArray dnsWhiteList As String())
		' The list is replaced on every call, but the callback is installed only once and only if
		' none was set before; if another callback already existed, the flag is still set and this
		' whitelist is never consulted.
		WhileList = dnsWhiteList
		If InitializeSSLCertificateCallBackDone = False Then
			If System.Net.ServicePointManager.ServerCertificateValidationCallback Is Nothing Then
				ActivateNewerTLS()
				System.Net.ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateServerCertificate)
			End If
			InitializeSSLCertificateCallBackDone = True
		End If
	End Sub
	Private Shared InitializeSSLCertificateCallBackDone As Boolean = False
	Private Shared WhileList As String()
	Private Shared Function ValidateServerCertificate(ByVal sender As Object,
																										ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate,
																										ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain,
																										ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
		' Certificates without policy errors pass before the whitelist is checked.
		If sslPolicyErrors = Net.Security.SslPolicyErrors.None Then Return True
		Dim Host As String = String.Empty
		' A sender of another type contributes its ToString text, and a Nothing sender leaves Host
		' empty.
		If TypeOf sender Is System.Net.WebRequest Then
			Host = CType(sender, System.Net.WebRequest).RequestUri.Host
		ElseIf TypeOf sender Is Net.Mail.SmtpClient Then
			Host = CType(sender, Net.Mail.SmtpClient).Host
		ElseIf TypeOf sender Is Object Then
			Host = sender.ToString
		End If
		Dim Whitelisted As Boolean = False
		' "*" anywhere in the list accepts every host; otherwise the host must equal an entry
		' exactly, ignoring case, so "server" does not match "sub.server".
		If WhileList.Contains("*") Then
			Whitelisted = True
		Else
			For Each WL As String In WhileList
				If Host.Equals(WL, StringComparison.InvariantCultureIgnoreCase) Then
					Whitelisted = True
					Exit For
				End If
			Next
		End If

		' A certificate that is neither error-free nor whitelisted is accepted only if the user
		' answers Yes, and the dialog defaults to No.
		If Whitelisted OrElse Base.ShowMessage.ShowMessage.Question("Das Serverzertifikat des Zielervers ist nicht gültig.", "Trotzdem fortfahren?", MessageButtons.YesNo, MessageDefaultButton.No) = DialogResult.Yes Then
			Return True
		Else
			Return False
		End If
  End Function
End Class
End Namespace
