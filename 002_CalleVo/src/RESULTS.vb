Namespace RESULTS
	''' <summary>
	''' Every success code is 0, so a default result_struct reads as success; every other code is a failure.
	''' </summary>
	Public Enum RESULT_CODES
		RES_OK = 0
		RES_NO_ERROR = 0
		SUCCESS = 0
		RESULT_NORMAL = 0
		RES_ERROR = 1
		FAILURE
		RESULT_ERROR
		RESULT_EXCEPTION
		XML_ERROR
		RES_COMM_FAILURE
		RES_GENERAL_FAILURE
		RES_FAILURE_EXCEPTION
		FAILURE_ILLEGAL_ARGUMENT
		FAILURE_OUT_OF_MEMORY
		CONNECTION_FAILED
		RESULT_CODE_WEBSERVICE_FAILED
		RES_ERR_SEND
	End Enum

	Public Structure result_struct
		Dim code As RESULT_CODES
		Dim details As String
	End Structure
End Namespace
