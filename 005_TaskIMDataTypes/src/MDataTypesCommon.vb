Public Module MDataTypesCommon

    ''' <summary>
    ''' gets a result object out of an xml string
    ''' </summary>
    ''' <param name="in_xml">the xml string</param>
    ''' <returns>result object</returns>
    Public Function GetResult(ByVal in_xml As String) As RESULTS.result_struct
        Dim my_xml As New CXML
        Dim my_hash As New Hashtable
        Dim result As RESULTS.result_struct

        result = my_xml.SetXML(in_xml)
        If result.code <> RESULTS.RESULT_CODES.RES_OK Then Return result
        ' Once MAIN is read, the code is ERROR_CODE from the reply. If that field is missing, Val
        ' gives 0.
        result = my_xml.XML2Hash(my_hash, "MAIN")
        If result.code <> RESULTS.RESULT_CODES.RES_OK Then Return result
        result.code = Val(my_hash("ERROR_CODE"))
        result.details = CStr(my_hash("ERROR"))

        Return result

    End Function

    Public Function GetResult(ByRef data_hash As Hashtable) As RESULTS.result_struct
        Dim result As RESULTS.result_struct

        result.code = Val(data_hash("ERROR_CODE"))
        result.details = CStr(data_hash("ERROR"))
        Return result

    End Function

    Public Function GetResult(ByVal result As RESULTS.result_struct) As Hashtable
        Dim data_hash As New Hashtable

        data_hash("ERROR") = result.details
        ' The code is stored as text so that the overloads above can read it back with Val.
        data_hash("ERROR_CODE") = CStr(result.code)
        Return data_hash

    End Function

End Module
