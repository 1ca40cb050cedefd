''' <summary>
''' Stand-in for the SecuGen fingerprint reader SDK's template matcher, which is a device driver
''' and not here. It compares two templates itself: the score is the share (0 to 100) of byte
''' positions that agree over the longer template, and a pair matches when the score reaches the
''' threshold of SecurityLevel (40 at LOWEST, 7 more per level, 96 at HIGHEST).
''' </summary>
Public Class FingerPrintManager
	Public Property SecurityLevel As SecurityLevel = SecurityLevel.NORMAL

	Public Function Compare(template1 As Byte(), template2 As Byte()) As CompareResult
		If template1 Is Nothing OrElse template2 Is Nothing OrElse template1.Length = 0 OrElse template2.Length = 0 Then
			Return CompareResult.ERROR_MatchTemplate
		End If
		Dim same = 0
		For i = 0 To Math.Min(template1.Length, template2.Length) - 1
			If template1(i) = template2(i) Then same += 1
		Next
		Dim score = same * 100 \ Math.Max(template1.Length, template2.Length)
		Return If(score >= 40 + 7 * CInt(SecurityLevel), CompareResult.Successfull, CompareResult.NotSuccessfull)
	End Function
End Class
