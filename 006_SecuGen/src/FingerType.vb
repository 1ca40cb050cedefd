''' <summary>
''' Finger positions: zero for none, then left hand 1–5 and right hand 6–10.
''' </summary>
Public Enum FingerType
	None = 0
	LeftThumb = 1
	LeftIndex = 2
	LeftMiddle = 3
	LeftRing = 4
	LeftBaby = 5
	RightThumb = 6
	RightIndex = 7
	RightMiddle = 8
	RightRing = 9
	RightBaby = 10
End Enum
