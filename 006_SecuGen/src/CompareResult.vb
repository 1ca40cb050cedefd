''' <summary>
''' Comparison outcome codes: zero is success, values from 100 upward are errors.
''' </summary>
Public Enum CompareResult
	Successfull = 0
	NotSuccessfull = 1
	QUALITY_TO_LOW = 2
	ERROR_UNKNOWN = 100
	ERROR_MatchTemplate = 101
	ERROR_GetMatchingScore = 102
End Enum
