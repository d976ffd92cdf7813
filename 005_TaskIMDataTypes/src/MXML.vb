#Region " Imports "

Imports System.Text
Imports System.IO
Imports System.Xml

#End Region

Public Module MXML

    'members used to declare xml's
    Public XML_TOP As String = "<?xml version=""1.0"" encoding=""UTF-8"" ?>" + Chr(13) + Chr(10)

    ''' <summary>
    ''' converts a data hash into an xml string.  Assumes the structure I use
    ''' </summary>
    ''' <param name="data_hash">the data to make into xml.</param>
    ''' <remarks>
    ''' don't need dc_user_key data for this one
    ''' </remarks>
    Public Function BuildXML(ByRef data_hash As Hashtable, Optional ByVal tag_name As String = "") As String

        Dim param As DictionaryEntry
        Dim value As String
        Dim key As String

        Dim xml_string As New StringBuilder
        Dim start_time As Double = Timer

        If data_hash Is Nothing Then Return xml_string.ToString

        ' Only values are encoded. Keys and tag_name go in as they are, so they must already be
        ' valid XML element names.
        If tag_name <> "" Then xml_string.Append("<" & tag_name & ">" & Chr(13) & Chr(10))

        Dim data_array As Hashtable = New Hashtable

        ' Hashtable order is not defined, so the order of the elements can change between calls.
        For Each param In data_hash
            value = CStr(param.Value)
            key = CStr(param.Key)

            ' Entries whose key or value is blank are dropped entirely.
            If Trim(value) <> "" And Trim(key) <> "" Then
                xml_string.Append("<" & Trim(key) & ">")
                xml_string.Append(URLEncode(value))
                xml_string.Append("</" & Trim(key) & ">" & Chr(13) & Chr(10))
            End If
        Next

        If tag_name <> "" Then xml_string.Append("</" & tag_name & ">")

        Return xml_string.ToString

    End Function

    Public Function Array2XML(ByVal in_array() As String, Optional ByVal tag As String = "", Optional ByVal sub_tag As String = "") As String
        Dim one_element As String
        Dim xml_string As New StringBuilder

        If sub_tag = "" Then sub_tag = "ELEM"

        If tag <> "" Then xml_string.Append("<" & tag & ">")
        For Each one_element In in_array
            ' Nothing elements are skipped. An empty string still writes an empty element.
            If Not one_element Is Nothing Then xml_string.Append("<" & sub_tag & ">" & URLEncode(one_element) & "</" & sub_tag & ">" & Chr(13) & Chr(10))
        Next
        If tag <> "" Then xml_string.Append("</" & tag & ">")
        Return xml_string.ToString
    End Function

    Public Function Array2XML(ByVal in_array(,) As Object, ByVal columns() As String, Optional ByVal tag As String = "") As String

        Dim row As Integer
        Dim col As Integer
        Dim xml_string As New StringBuilder
        Dim row_string As String = ""

        If tag <> "" Then xml_string.Append("<" & tag & ">")

        If Not in_array Is Nothing Then

            ' The first dimension is the column and the second is the row, e.g. in_array(2,4)
            ' gives 5 ROW blocks of up to 3 fields.
            For row = 0 To UBound(in_array, 2)
                row_string = "<ROW>" & Chr(13) & Chr(10)
                For col = 0 To UBound(in_array, 1)
                    ' Columns with no matching name in columns() are dropped.
                    If col < columns.Length Then

                        row_string &= "<" & columns(col) & ">" & URLEncode(CStr(in_array(col, row))) & "</" & columns(col) & ">" & Chr(13) & Chr(10)
                    End If
                Next
                row_string &= "</ROW>" & Chr(13) & Chr(10)    'this row's end

                xml_string.Append(row_string)
            Next
        End If
        If tag <> "" Then xml_string.Append("</" & tag & ">")

        Return xml_string.ToString()

    End Function

    Public Function HashArray2XML(ByRef data_hash() As Hashtable, ByVal tag As String) As String
        Dim row_num As Integer

        If Not data_hash Is Nothing Then
            ' Each hashtable becomes one ROW block. A Nothing entry adds nothing. If data_hash is
            ' Nothing, the result is Nothing rather than "".
            For row_num = 0 To UBound(data_hash)
                HashArray2XML &= BuildXML(data_hash(row_num), "ROW")
            Next
        End If
    End Function

    ''' <summary>
    ''' given xml parts, makes a complete xml string
    ''' </summary>
    ''' <param name="xml_main">the xml hash turned to xml</param>
    Public Function AssembleXML(ByVal xml_type As String, ByRef xml_main As String, Optional ByRef xml_header As String = "", Optional ByRef xml_error As String = "") As String

        Dim xml_string As New StringBuilder 'used to hold intermediate result

        xml_string.Append(XML_TOP)
        xml_string.Append("<" & xml_type & ">" & Chr(13) & Chr(10))

        xml_string.Append("<MAIN>" & Chr(13) & Chr(10))             'main section
        xml_string.Append(xml_main & Chr(13) & Chr(10))
        xml_string.Append("</MAIN>" & Chr(13) & Chr(10))

        ' The header and error text are inserted without encoding, so they must already be XML.
        If xml_header <> "" Then
            xml_string.Append("<HEADER>" & xml_header & "</HEADER>" & Chr(13) & Chr(10))
        End If

        If xml_error <> "" Then xml_string.Append("<ERROR>" & xml_error & "</ERROR>")

        xml_string.Append("</" & xml_type & ">" & Chr(13) & Chr(10))

        Return xml_string.ToString

    End Function

    ''' <summary>
    ''' strips out characters that would mess up xml
    ''' </summary>
    ''' <param name="out_string">the string that will go to xml</param>
    ''' <remarks>changes %, &, ', ", <, >  to hex codes</remarks>
    Public Function URLEncode(ByVal out_string As String) As String
        Dim i As Integer

        If out_string Is Nothing Then Return out_string 'just quit if there is nothing

        out_string = Replace(out_string, Chr(0), "") 'strip out an null characters

        ' Percent is encoded first so the "%XX" escapes added by the later steps are not escaped
        ' again.
        out_string = doCode(out_string, Asc("%"))

        'get control characters
        For i = 1 To 31
            out_string = doCode(out_string, i)
        Next

        out_string = doCode(out_string, Asc(Chr(34))) '"

        'get symbols
        For i = 91 To 96
            out_string = doCode(out_string, i)
        Next

        'get symbols and some letters
        For i = 123 To 255
            out_string = doCode(out_string, i)
        Next

        ' Encoding the markup characters as hex keeps them out of the XML, e.g. "a<b" becomes
        ' "a%3Cb".
        out_string = doCode(out_string, Asc("&"))
        out_string = doCode(out_string, Asc("'"))
        out_string = doCode(out_string, Asc("<"))
        out_string = doCode(out_string, Asc(">"))

        Return out_string

    End Function

    Private Function doCode(ByVal in_string As String, _
                            ByVal char_code As Integer) As String
        Dim out_code As String
        ' Hex gives uppercase digits. Codes below 16 are padded to two digits, e.g. 10 gives
        ' "%0A", to match the fixed two-digit form the decoder looks for.
        out_code = Hex(char_code)
        If Len(out_code) = 1 Then out_code = "0" & out_code

        in_string = Replace(in_string, Chr(char_code), "%" & out_code)

        Return in_string

    End Function

    ''' <summary>
    ''' translates url encoded xml characters to ordinary characters
    ''' </summary>
    ''' <param name="out_string">url encoded xml string</param>
    Public Function URLDecode(ByVal out_string As String) As String

        If out_string Is Nothing Then Return out_string 'just quit if there is nothing


        out_string = Replace(out_string, Chr(0), "") 'strip out an null characters

        'get control characters
        For i As Byte = 1 To 32
            out_string = doDecode(out_string, i)
        Next

        'get symbols
        For i As Byte = 91 To 96
            out_string = doDecode(out_string, i)
        Next

        'get symbols and some letters
        For i As Byte = 123 To 254
            out_string = doDecode(out_string, i)
        Next
        out_string = doDecode(out_string, 255)

        out_string = doDecode(out_string, 34)
        out_string = doDecode(out_string, 38)
        out_string = doDecode(out_string, 39)
        out_string = doDecode(out_string, 60)
        out_string = doDecode(out_string, 62)
        ' Percent is decoded last, so an encoded literal like "%253C" comes back as "%3C" and not
        ' as "<".
        out_string = doDecode(out_string, 37)

        Return out_string

    End Function

    Private Function doDecode(ByVal in_string As String, _
                              ByVal code As Byte) As String
        Dim out_code As String
        out_code = Hex(code)
        If Len(out_code) = 1 Then out_code = "0" & out_code

        ' Only uppercase escapes are matched, so "%3c" is left as it is.
        in_string = Replace(in_string, "%" & out_code, Chr(code))

        Return in_string

    End Function

    ''' <summary>
    ''' changes xml format into a data hashtable
    ''' </summary>
    ''' <param name="xml_data">the xml string to pick apart</param>
    ''' <param name="data_hash">the hash to load it into</param>
    ''' <param name="section">the xml section to get the values from</param>
    Public Function XML2Hash(ByVal xml_data As String, ByRef data_hash As Hashtable, ByVal section As String) As RESULTS.result_struct
        Dim my_xml As New CXML
        Dim start_time As Double = Timer
        Dim result As RESULTS.result_struct

        result = my_xml.SetXML(xml_data)
        If result.code <> RESULTS.RESULT_CODES.RES_OK Then Return result
        result = my_xml.XML2Hash(data_hash, section)
        If result.code <> RESULTS.RESULT_CODES.RES_OK Then Return result

        Return result
    End Function

    ''' <summary>
    ''' takes an xml string and places it into a hash array
    ''' </summary>
    ''' <param name="in_string">the xml string to parse</param>
    ''' <param name="data_hash">the hash array to load</param>
    ''' <returns>result object</returns>
    ''' <remarks>
    ''' This one pulls in tags based on what is inside the main tag.  Incoming tags dont
    ''' have to have a name.
    ''' </remarks>
    Public Function XML2HashArray(ByRef in_string As String, ByRef data_hash() As Hashtable, ByVal sub_tag As String) As RESULTS.result_struct

        Dim reader As XmlNode
        Dim xml_doc As New XmlDocument
        Dim node As XmlNode
        Dim num_nodes As Integer
        Dim main_node As XmlNode
        Dim my_result As New RESULTS.result_struct

        num_nodes = 0

        Try
            xml_doc.LoadXml(in_string)                                      'load the given string into the xml document

            For Each reader In xml_doc.DocumentElement.ChildNodes        'fill a hash array with data in account node
                If reader.Name = "MAIN" Then                                'the xml file is <COLLECT-RESP><MAIN>...</COLLECT-RESP let COLLECT-RESP be anything
                    main_node = reader
                    Exit For
                End If
            Next

            ' If there is no MAIN node, main_node is Nothing and the error handler sets
            ' RES_XML_ERROR. An empty MAIN leaves data_hash as it was.
            If main_node.ChildNodes.Count > 0 Then ReDim data_hash(main_node.ChildNodes.Count - 1)

            For Each reader In main_node.ChildNodes
                data_hash(num_nodes) = New Hashtable
                ' Each child of a row becomes one key. If a name repeats, the last value wins.
                For Each node In reader
                    data_hash(num_nodes)(node.Name) = URLDecode(node.InnerText)    'add all stuff in account to account hash
                Next

                num_nodes += 1
            Next

        Catch e As Exception
            my_result.code = RESULTS.RESULT_CODES.RES_XML_ERROR      'XML PARSE ERROR
            my_result.details = e.ToString
            ' On failure the caller gets a one-element array whose entry is Nothing.
            ReDim data_hash(0)
        End Try

        Return my_result

    End Function

    ''' <summary>
    ''' gets xml string into string[,] array
    ''' </summary>
    ''' <param name="in_string">the xml to decode</param>
    ''' <param name="headers">array of strings for column headers</param>
    ''' <returns>result object.  each row is an xml document</returns>
    Public Function XML2Array(ByVal in_string As String, ByVal headers As String(), ByVal section As String) As Object(,)

        Dim my_xml As New CXML
        Dim my_result As New RESULTS.result_struct

        my_result = my_xml.SetXML(in_string)
        ' If SetXML fails, the caller gets Nothing.
        If my_result.code <> RESULTS.RESULT_CODES.RES_OK Then Exit Function
        Return my_xml.OldGetXMLArray(headers, section)

    End Function

    ''' <summary>
    ''' declares xml, sets a collection of data into it
    ''' </summary>
    ''' <param name="xml_data">string containing xml to decode</param>
    ''' <param name="headers">names to put in the header row</param>
    ''' <param name="result">returns result object</param>
    ''' <returns>The array portion of an xml string</returns>
    Public Function GetXMLMultiArray(ByVal xml_data As String, ByVal headers() As String, ByRef result As RESULTS.result_struct, Optional ByVal sub_tag As String = "") As Object(,)

        Dim my_xml As New CXML
        Dim my_result As New RESULTS.result_struct
        Dim temp_array(,) As Object

        result = my_xml.SetXML(xml_data)
        ' If SetXML fails, the caller gets Nothing and reads the reason from result.
        If result.code <> RESULTS.RESULT_CODES.RES_OK Then Exit Function
        my_xml.SetHeaders(headers)
        temp_array = my_xml.GetXMLMultiArray(sub_tag)
        result = my_xml.GetLastResult()
        If result.code <> RESULTS.RESULT_CODES.RES_OK Then Exit Function

        Return temp_array

    End Function

End Module
