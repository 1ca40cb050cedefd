Imports System.ComponentModel

''' <summary>
''' A multi finger User Object
''' </summary>
Public Class User
	Public Property UserID As Integer
	Public Property LastName As String
	Public Property FirstName As String
	Public ReadOnly Property Name As String
		Get
			' Trim drops the space when either name part is empty.
			Return (FirstName + " " + LastName).Trim()
		End Get
	End Property
	''' <summary>
	''' enrolled finger list
	''' </summary>
	Public ReadOnly Property Fingers As List(Of Finger)

	Public Sub New()
		Fingers = New List(Of Finger)
	End Sub

	Public Sub New(ByVal userID As Integer)
		Me.New()
		Me.UserID = userID
	End Sub

	Public Overrides Function ToString() As String
		Return UserID.ToString()
	End Function

	''' <summary>
	''' check for enrolled finger type
	''' </summary>
	''' <param name="finger"></param>
	''' <returns></returns>
	Public Function HasFinger(ByVal finger As Finger) As Boolean
		For Each f In Fingers
			' Compares the finger type only, not the stored prints.
			If f.FingerType = finger.FingerType Then
				Return True
			End If
		Next
		Return False
	End Function

	''' <summary>
	''' get a finger type
	''' </summary>
	''' <param name="finger"></param>
	''' <returns></returns>
	Public Function GetFinger(ByVal finger As FingerType) As Finger
		For Each f As Finger In Fingers
			If f.FingerType = finger Then
				Return f
			End If
		Next
		Return Nothing
	End Function

	''' <summary>
	''' add fingers to the list
	''' </summary>
	''' <param name="finger"></param>
	''' <returns></returns>
	Public Function AddFinger(finger As FingerType) As Finger
		' At most one Finger per type; an existing one is returned unchanged.
		Dim f = GetFinger(finger)
		If f Is Nothing Then
			f = New Finger(finger)
			Fingers.Add(f)
			Return f
		Else
			Return f
		End If
	End Function


	''' <summary>
	''' add fingerprint templates in string format to list
	''' </summary>
	''' <param name="DataString"></param>
	''' <returns></returns>
	Public Function AddFingerPrintString(DataString As String) As Boolean
		' Valid only with exactly four underscores, which gives five fields. For example,
		' length 30 leaves 26 once they are removed. The check runs before Trim.
		Dim DataLength As Integer = DataString.Length - 4
		Dim CountUnderscore As Integer = DataString.Replace("_", "").Length
		If DataLength = CountUnderscore Then
			DataString = DataString.Trim()
			Dim DataArray As String() = DataString.Split(New Char() {"_"c}, StringSplitOptions.RemoveEmptyEntries)
			Dim fType = CType(CInt(DataArray(0)), FingerType)
			Dim template = DataArray(1).ToByteArray()
			Dim img = DataArray(2).Base64ToImage()
			Dim nfiq = CInt(DataArray(3))
			Dim score = CInt(DataArray(4))
			' A record for a finger type already present is appended to that Finger and gets
			' no new one.
			Dim prints = GetFinger(fType)
			If prints Is Nothing Then
				prints = New Finger(fType)
				Fingers.Add(prints)
			End If
			prints.Fingerprints.Add(New Fingerprint(template, img, nfiq, score))
			Return True
		Else
			Return False 'Not a valid Template
		End If
	End Function

	''' <summary>
	''' verify user for at least one matching finger
	''' </summary>
	''' <param name="fp"></param>
	''' <returns></returns>
	Public Function VerifyUser(ByVal fp As Fingerprint, fpm As FingerPrintManager) As Finger
		If Fingers.Count = 0 Then
			Return Nothing
		End If
		' The first matching finger in list order wins, and the rest are not tried.
		For Each f In Fingers
			If f.VerifyFinger(fp, fpm) Then
				Return f
			End If
		Next
		Return Nothing
	End Function

	''' <summary>
	''' get All Fingers as String
	''' </summary>
	''' <returns></returns>
	Public Function ToDataStrings() As String()
		Dim data As New List(Of String)
		' Strings are concatenated in Fingers order.
		For Each p In Fingers
			data.AddRange(p.ToDataStrings())
		Next
		Return data.ToArray()
	End Function

End Class

Public Class UserList
	Public Property Users As New List(Of User)

	Public Function VerifyUser(f As Fingerprint, fpm As FingerPrintManager) As User
		Dim fnr As Finger = Nothing

		' The first user with any matching finger wins, so a print matching several users
		' resolves by list order.
		For Each u As User In Users
			fnr = u.VerifyUser(f, fpm)
			If fnr IsNot Nothing Then
				Return u
			End If
		Next
		Return Nothing
	End Function

	Public Function GetUser(UserID As Integer) As User
		For Each u In Users
			If u.UserID = UserID Then
				Return u
			End If
		Next
		Return Nothing
	End Function

	Public Function AddUser(UserID As Integer) As User
		' Keeps user IDs unique when users are added here; an existing user is returned as it
		' is.
		Dim u = GetUser(UserID)
		If u Is Nothing Then
			u = New User(UserID)
			Users.Add(u)
			Return u
		Else
			Return u
		End If
	End Function

End Class
