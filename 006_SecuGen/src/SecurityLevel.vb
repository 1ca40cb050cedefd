''' <summary>
''' Nine ordered security levels, from LOWEST at zero to HIGHEST at eight.
''' </summary>
Public Enum SecurityLevel
	LOWEST = 0
	LOWER = 1
	LOW = 2
	BELOW_NORMAL = 3
	NORMAL = 4
	ABOVE_NORMAL = 5
	HIGH = 6
	HIGHER = 7
	HIGHEST = 8
End Enum
