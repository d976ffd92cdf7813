''' <summary>
''' Status codes and a code-plus-details record returned by methods; RES_OK, the first member, is
''' zero.
''' </summary>
Public Module RESULTS
	Public Enum RESULT_CODES
		RES_OK
		RES_ERROR
		RES_DATABASE
		RES_PARAMETER_MISSING
		RES_PARAMETER_WRONG
		RES_COMM_ERROR
		RES_XML_ERROR
		CANCELLED
		RES_SECURITY
	End Enum

	Public Structure result_struct
		Dim code As RESULT_CODES
		Dim details As String
	End Structure
End Module
