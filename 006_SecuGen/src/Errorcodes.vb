' Numbered error codes, each with readable text in a Description attribute, which is why
' System.ComponentModel is imported. Device and driver codes run from 51 to 61, and template and
' matching codes from 101 to 106. The two codes at 1000 and 1337 sit outside both ranges.
Imports System.ComponentModel

Public Enum ErrorCodes
	<Description("Error none")>
	SGFDX_ERROR_NONE = 0 'no error

	<Description("Can not create object")>
	SGFDX_ERROR_CREATION_FAILED = 1

	<Description("Function Failed")>
	SGFDX_ERROR_FUNCTION_FAILED = 2

	<Description("Invalid Parameter")>
	SGFDX_ERROR_INVALID_PARAM = 3

	<Description("Not used function")>
	SGFDX_ERROR_NOT_USED = 4

	''' <summary>
	''' The text is not unique, because code 1 carries the same one, so a description cannot be
	''' mapped back to a single code.
	''' </summary>
	<Description("Can not create object")>
	SGFDX_ERROR_DLLLOAD_FAILED = 5

	<Description("Can not load device driver")>
	SGFDX_ERROR_DLLLOAD_FAILED_DRV = 6

	<Description("Can not load sgfpamx.dll")>
	SGFDX_ERROR_DLLLOAD_FAILED_ALGO = 7

	<Description("Can not load driver kernel file")>
	SGFDX_ERROR_SYSLOAD_FAILED = 51

	<Description("Failed to initialize the device")>
	SGFDX_ERROR_INITIALIZE_FAILED = 52

	<Description("Data transmission is not good")>
	SGFDX_ERROR_LINE_DROPPED = 53

	<Description("Time out")>
	SGFDX_ERROR_TIME_OUT = 54

	<Description("Device not found")>
	SGFDX_ERROR_DEVICE_NOT_FOUND = 55

	<Description("Can not load driver file")>
	SGFDX_ERROR_DRVLOAD_FAILED = 56

	<Description("Wrong Image")>
	SGFDX_ERROR_WRONG_IMAGE = 57

	<Description("Lack of USB Bandwith")>
	SGFDX_ERROR_LACK_OF_BANDWIDTH = 58

	<Description("Device is already opened")>
	SGFDX_ERROR_DEV_ALREADY_OPEN = 59

	<Description("Device serial number error")>
	SGFDX_ERROR_GETSN_FAILED = 60

	<Description("Unsupported device")>
	SGFDX_ERROR_UNSUPPORTED_DEV = 61

	<Description("The number of minutiae is too small")>
	SGFDX_ERROR_FEAT_NUMBER = 101

	<Description("Template is invalid")>
	SGFDX_ERROR_INVALID_TEMPLATE_TYPE = 102

	<Description("1st template is invalid")>
	SGFDX_ERROR_INVALID_TEMPLATE1 = 103

	<Description("2nd template is invalid")>
	SGFDX_ERROR_INVALID_TEMPLATE2 = 104

	<Description("Minutiae extraction failed")>
	SGFDX_ERROR_EXTRACT_FAIL = 105

	<Description("Matching failed")>
	SGFDX_ERROR_MATCH_FAIL = 106

	''' <summary>
	''' Same name as CompareResult.QUALITY_TO_LOW but a different value (1000 versus 2), so casting
	''' between the two enums by number does not carry this meaning.
	''' </summary>
	<Description("Quality is to low")>
	QUALITY_TO_LOW = 1000

	<Description("Unknown lokal error")>
	LOCAL_ERROR = 1337
End Enum
