''' <summary>
''' One enrolled finger of a user and the prints taken of it.
''' </summary>
Public Class Finger
	Public ReadOnly Property FingerType As FingerType
	Public ReadOnly Property Fingerprints As New List(Of Fingerprint)

	Public Sub New(fingerType As FingerType)
		Me.FingerType = fingerType
	End Sub

	''' <summary>
	''' true when one of the stored prints matches fp at the manager's security level
	''' </summary>
	Public Function VerifyFinger(fp As Fingerprint, fpm As FingerPrintManager) As Boolean
		For Each p In Fingerprints
			If fpm.Compare(p.Template, fp.Template) = CompareResult.Successfull Then Return True
		Next
		Return False
	End Function

	''' <summary>
	''' the prints as stored: "FingerType_Template(Base64)_Image(Base64)_Quality_Score"
	''' </summary>
	Public Function ToDataStrings() As String()
		Return Fingerprints.Select(Function(p) String.Join("_", CInt(FingerType), Convert.ToBase64String(p.Template),
			p.Image.ToBase64Png(), p.NFIQ, p.Score)).ToArray()
	End Function
End Class
