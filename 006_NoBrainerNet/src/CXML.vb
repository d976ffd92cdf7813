Imports System.Xml
Imports CalleVo
''' <summary>
''' Holds one parsed XML document and reads values out of its MAIN element, or a named child of
''' MAIN, into hashtables and arrays. Every text value is URL-decoded. Most readers need SetXML to
''' run first, and the grid reader also needs SetHeaders.
''' </summary>
Public Class CXML
    ''' <summary>
    ''' Raw text of the last string passed to SetXML, kept even when parsing fails.
    ''' </summary>
    Dim m_xml_text As String
    Dim m_headers() As Object
    ''' <summary>
    ''' Cache of a section filled by XML2Hash; CheckError reads ERROR and ERROR_CODE from it.
    ''' </summary>
    Dim m_data_hash As New Hashtable
    ''' <summary>
    ''' True once XML2Hash has stored a section in m_data_hash; SetXML clears it so CheckError
    ''' reparses a newly loaded document.
    ''' </summary>
    Dim m_data_hash_set_flag As Boolean

    ''' <summary>
    ''' Maps each header name to its 1-based position, stored as a string; SetHeaders builds it and
    ''' GetXMLMultiArray uses it to pick the output row.
    ''' </summary>
    Dim m_header_hash As New Hashtable

    Dim m_xml As New XmlDocument

    ''' <summary>
    ''' Result of the last SetXML call or array read; GetLastResult hands it back so callers of the
    ''' array functions can see failures.
    ''' </summary>
    Dim m_error_code As RESULTS.result_struct
    Function SetXML(ByVal xml_text As String) As RESULTS.result_struct
        Dim retval As RESULTS.result_struct
        retval.code = RESULTS.RESULT_CODES.SUCCESS
        m_xml_text = xml_text
        ' Reset the cache before parsing so that a later CheckError never reads values from the
        ' previous document, even when this load fails.
        m_data_hash_set_flag = False
        m_data_hash = New Hashtable
        Try
            Call m_xml.LoadXml(xml_text)
            retval.code = RESULTS.RESULT_CODES.SUCCESS
            m_error_code.code = retval.code
        Catch ex As Exception
            retval.code = RESULTS.RESULT_CODES.FAILURE
            retval.details = ex.ToString
            m_error_code.code = retval.code
            m_error_code.details = ex.ToString
        End Try

        Return retval
    End Function
    Function GetLastResult() As RESULTS.result_struct
        Return m_error_code
    End Function

    ''' <summary>
    ''' Passing Nothing leaves the previous header map in place. Example: {"ID","NAME"} maps ID to
    ''' "1" and NAME to "2"; a repeated name keeps the position of its last occurrence.
    ''' </summary>
    Sub SetHeaders(ByVal headers() As Object)
        m_headers = headers
        Dim headers_str() As String
        If m_headers Is Nothing Then
        Else
            ReDim headers_str(UBound(m_headers))
            For index As Integer = 0 To UBound(m_headers)
                headers_str(index) = CStr(headers(index))
            Next
            m_header_hash.Clear()
            ' Positions start at 1 so that a name missing from the map, which converts to 0, can
            ' be told apart from the first header.
            For index As Integer = 1 To UBound(headers_str) + 1
                m_header_hash(headers_str(index - 1)) = CStr(index)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Returns the decoded inner text of each child of MAIN, or of MAIN's child named sub_tag, in
    ''' document order; if sub_tag matches nothing, the children of MAIN itself are used.
    ''' </summary>
    Function GetXMLSingleArray(Optional ByVal sub_tag As String = "") As Object()
        Dim retval() As Object
        Dim item_ind As Integer = 0
        ReDim retval(0)
        Try
            Dim my_main_node As XmlNode

            ' Only the first top-level MAIN is used. If none exists, my_main_node stays Nothing
            ' and the next access throws, which the Catch turns into XML_ERROR and a one-element
            ' array.
            For Each my_node As XmlNode In m_xml.DocumentElement.ChildNodes
                If my_node.Name = "MAIN" Then
                    my_main_node = my_node
                    Exit For
                End If
            Next

            If sub_tag <> "" Then

                For Each my_node As XmlNode In my_main_node.ChildNodes
                    If my_node.Name = sub_tag Then
                        my_main_node = my_node
                        Exit For
                    End If
                Next

            End If

            If my_main_node.ChildNodes.Count > 0 Then
                ReDim retval(my_main_node.ChildNodes.Count - 1)
            Else
                ReDim retval(0)
            End If

            For Each my_column As XmlNode In my_main_node.ChildNodes
                retval(item_ind) = URLDecode(my_column.InnerText)
                item_ind += 1
            Next

            ' A node with no children yields a one-element array holding Nothing, so a length of 1
            ' can mean either no children or exactly one.
            If my_main_node.ChildNodes.Count = 0 Then
                ReDim retval(0)
            End If


        Catch ex As Exception
            ' The error is recorded only in m_error_code; callers read it through GetLastResult.
            m_error_code.code = RESULTS.RESULT_CODES.XML_ERROR
            m_error_code.details = ex.ToString
            ReDim retval(0)
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Builds a grid where each column is one child record of the chosen node and each row is one
    ''' header from SetHeaders; fields whose names are not headers are dropped.
    ''' </summary>
    Function GetXMLMultiArray(Optional ByVal sub_tag As String = "") As Object(,)
        Dim retval(0, 0) As Object
        Try
            Dim col_ind As Integer
            Dim row_ind As Integer
            Dim my_main_node As XmlElement

            For col_ind = 0 To m_xml.DocumentElement.ChildNodes.Count - 1
                If m_xml.DocumentElement.ChildNodes.Item(col_ind).Name = "MAIN" Then
                    my_main_node = m_xml.DocumentElement.ChildNodes.Item(col_ind)
                    Exit For
                End If
            Next

            If sub_tag <> "" Then
                For col_ind = 0 To my_main_node.ChildNodes.Count - 1
                    If my_main_node.ChildNodes.Item(col_ind).Name = sub_tag Then
                        my_main_node = my_main_node.ChildNodes.Item(col_ind)
                        Exit For
                    End If
                Next
            End If

            If my_main_node.ChildNodes.Count > 0 Then
                ' The row count comes from the header map, so SetHeaders must run before this
                ' call.
                ReDim retval(m_header_hash.Count - 1, my_main_node.ChildNodes.Count - 1)
            Else
                ReDim retval(0, 0)
            End If

            For col_ind = 0 To my_main_node.ChildNodes.Count - 1
                For row_ind = 0 To my_main_node.ChildNodes.Item(col_ind).ChildNodes.Count - 1
                    ' Example: with headers {"ID","NAME"}, a NAME element inside the third record
                    ' looks up "2", and its decoded text lands in retval(1, 2); an unknown name
                    ' looks up Nothing, converts to 0 and is skipped.
                    Dim row_num As Integer = m_header_hash(my_main_node.ChildNodes.Item(col_ind).ChildNodes.Item(row_ind).Name)
                    If row_num <> 0 Then
                        retval(row_num - 1, col_ind) = URLDecode(my_main_node.ChildNodes.Item(col_ind).ChildNodes.Item(row_ind).InnerText)
                    End If
                Next
            Next

            If my_main_node.ChildNodes.Count = 0 Then
                ReDim retval(0, 0)
            End If


        Catch ex As Exception
            m_error_code.code = RESULTS.RESULT_CODES.XML_ERROR
            m_error_code.details = ex.ToString
            ReDim retval(0, 0)
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Copies each child element of the top-level element named section, or of its child named
    ''' sub_section, into data_hash as name to decoded text. Existing keys are overwritten, and the
    ''' table is then cached for CheckError.
    ''' </summary>
    Function XML2Hash(ByRef data_hash As Hashtable, ByVal section As String, Optional ByVal sub_section As String = "") As RESULTS.result_struct
        Dim start_time As Double = Timer
        Dim retval As RESULTS.result_struct
        retval.code = RESULTS.RESULT_CODES.SUCCESS
        Dim section_found As Boolean
        Try
            Dim my_section As XmlElement
            ' The loop does not stop at a match, so when several top-level elements share the
            ' name, the last one is used; a sub_section with no match leaves the section itself in
            ' use.
            For col_ind As Integer = 0 To m_xml.DocumentElement.ChildNodes.Count - 1
                If m_xml.DocumentElement.ChildNodes.Item(col_ind).Name = section Then
                    my_section = m_xml.DocumentElement.ChildNodes.Item(col_ind)

                    If sub_section <> "" Then
                        For Each my_node As XmlElement In my_section.ChildNodes
                            If my_node.Name = sub_section Then
                                my_section = my_node
                                Exit For
                            End If
                        Next
                    End If

                    section_found = True
                End If

            Next


            ' A missing section counts as success: data_hash is left untouched and the cache flag
            ' keeps its old value.
            If Not section_found Then
                retval.code = RESULTS.RESULT_CODES.SUCCESS
                Exit Try
            End If

            For Each my_column As XmlElement In my_section.ChildNodes
                data_hash(my_column.Name) = URLDecode(my_column.InnerText)
            Next
            ' An empty section returns FAILURE and adds a fixed marker entry to the table, yet the
            ' table is still cached below.
            If my_section.ChildNodes.Count = 0 Then
                retval.code = RESULTS.RESULT_CODES.FAILURE
                data_hash("ALEX_MILLERS_MAGIC_VALUE_ERROR") = "CAFFEINE IS THE SOLUTION TO FOCUS"
            End If


            ' Stores a reference to the caller's table, so later changes the caller makes to it
            ' are seen by CheckError.
            m_data_hash = data_hash
            m_data_hash_set_flag = True
            Return retval
        Catch ex As Exception
            retval.code = RESULTS.RESULT_CODES.XML_ERROR
            retval.details = ex.ToString
            Return retval
        End Try
        ' Reached only through Exit Try, when the section is missing.
        retval.code = RESULTS.RESULT_CODES.SUCCESS

        Return retval
    End Function

    ''' <summary>
    ''' Works like GetXMLMultiArray but takes the header list as a parameter and builds a local
    ''' position map, leaving m_header_hash untouched. Failures set m_error_code to FAILURE without
    ''' details.
    ''' </summary>
    Function OldGetXMLArray(ByVal headers() As String, Optional ByVal sub_tag As String = "") As Object(,)
        Dim retval(0, 0) As Object
        Dim header_hash As New Hashtable
        m_error_code.code = RESULTS.RESULT_CODES.SUCCESS
        Try
            Dim col_ind As Integer
            Dim row_ind As Integer
            Dim my_main_node As XmlElement
            Dim headers_str() As String
            ReDim headers_str(UBound(headers))
            For index As Integer = 0 To UBound(headers)
                headers_str(index) = headers(index)
            Next
            ' This first size uses the top-level child count; it is resized again once the record
            ' node is known.
            ReDim retval(UBound(headers_str), m_xml.DocumentElement.ChildNodes.Count - 1)
            For index As Integer = 1 To UBound(headers_str) + 1
                header_hash(headers_str(index - 1)) = CStr(index)
            Next

            For col_ind = 0 To m_xml.DocumentElement.ChildNodes.Count - 1
                If m_xml.DocumentElement.ChildNodes.Item(col_ind).Name = "MAIN" Then
                    my_main_node = m_xml.DocumentElement.ChildNodes.Item(col_ind)
                    Exit For
                End If
            Next

            If sub_tag <> "" Then
                For col_ind = 0 To my_main_node.ChildNodes.Count - 1
                    If my_main_node.ChildNodes.Item(col_ind).Name = sub_tag Then
                        my_main_node = my_main_node.ChildNodes.Item(col_ind)
                        Exit For
                    End If
                Next
            End If

            If my_main_node.ChildNodes.Count > 0 Then
                ReDim retval(UBound(headers_str), my_main_node.ChildNodes.Count - 1)
            Else
                ReDim retval(0, 0)
            End If

            For col_ind = 0 To my_main_node.ChildNodes.Count - 1
                For row_ind = 0 To my_main_node.ChildNodes.Item(col_ind).ChildNodes.Count - 1
                    Dim row_num As Integer = header_hash(my_main_node.ChildNodes.Item(col_ind).ChildNodes.Item(row_ind).Name)
                    If row_num <> 0 Then
                        retval(row_num - 1, col_ind) = URLDecode(my_main_node.ChildNodes.Item(col_ind).ChildNodes.Item(row_ind).InnerText)
                    End If
                Next
            Next

            If my_main_node.ChildNodes.Count = 0 Then
                ReDim retval(0, 0)
            End If


        Catch ex As Exception
            ReDim retval(0, 0)
            m_error_code.code = RESULTS.RESULT_CODES.FAILURE
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Given in_string, it first loads that document. It then reads ERROR and ERROR_CODE from the
    ''' cached section, parsing MAIN only if nothing has been cached since the last SetXML.
    ''' </summary>
    Function CheckError(Optional ByVal in_string As String = "") As RESULTS.result_struct
        Dim temp_hash As New Hashtable
        Dim retval As RESULTS.result_struct
        retval.code = RESULTS.RESULT_CODES.SUCCESS
        If in_string <> "" Then
            retval = SetXML(in_string)
            If retval.code <> RESULTS.RESULT_CODES.SUCCESS Then
                Return retval
            End If


        End If

        If Not m_data_hash_set_flag Then
            ' XML2Hash makes temp_hash the cache, so the reads below see MAIN's values.
            retval = XML2Hash(temp_hash, "MAIN", "")
            If retval.code <> RESULTS.RESULT_CODES.SUCCESS Then Return retval
        End If
        retval.details = m_data_hash("ERROR")
        retval.code = m_data_hash("ERROR_CODE")

        ' Non-empty ERROR text paired with a success code is promoted to FAILURE, so an error is
        ' reported when either field signals one.
        If (retval.details <> "") And (retval.code = RESULTS.RESULT_CODES.SUCCESS) Then
            retval.code = RESULTS.RESULT_CODES.FAILURE
        End If

        Return retval
    End Function

    ''' <summary>
    ''' Loads in_string, copies MAIN into in_hash and then checks for the ERROR fields. When MAIN
    ''' exists, XML2Hash has just cached in_hash, so CheckError reads it without parsing again.
    ''' </summary>
    Function GetDataHash(ByVal in_string As String, ByRef in_hash As Hashtable, ByRef out_hash As Hashtable, Optional ByVal no_loading As Boolean = False) As RESULTS.result_struct
        Dim retval As RESULTS.result_struct

        retval = SetXML(in_string)
        If retval.code <> RESULTS.RESULT_CODES.SUCCESS Then Return retval
        retval = XML2Hash(in_hash, "MAIN", "")
        If retval.code <> RESULTS.RESULT_CODES.SUCCESS Then Return retval
        retval = CheckError()
        If retval.code <> RESULTS.RESULT_CODES.SUCCESS Then
            Return retval

        End If

        Return retval
    End Function

    Function GetURLMultiDataArray(ByVal in_string As String, ByVal headers() As String, ByRef data_hash As Hashtable, ByRef result As RESULTS.result_struct, ByVal tag_name As String, Optional ByVal no_loading As Boolean = False) As Object(,)
        Dim my_xml_object As New CXML

        ' If result already holds a failure, the function returns Nothing and does nothing, so a
        ' chain of calls can share one result.
        If result.code <> RESULTS.RESULT_CODES.SUCCESS Then Exit Function
        result = SetXML(in_string)
        If result.code <> RESULTS.RESULT_CODES.SUCCESS Then Exit Function
        SetHeaders(headers)
        GetURLMultiDataArray = GetXMLMultiArray(tag_name)
        ' SetXML has just set m_error_code to SUCCESS, so this reports XML_ERROR only when the
        ' grid read failed.
        result = GetLastResult()


    End Function
    ''' <summary>
    ''' Follows the same pattern as GetURLMultiDataArray but uses the one-dimensional reader, so no
    ''' headers are needed.
    ''' </summary>
    Function GetURLSingleDataArray(ByVal in_string As String, ByRef data_hash As Hashtable, ByRef result As RESULTS.result_struct, ByVal tag_name As String, Optional ByVal no_loading As Boolean = False) As Object()
        Dim my_xml_object As New CXML


        If result.code <> RESULTS.RESULT_CODES.SUCCESS Then Exit Function
        result = SetXML(in_string)

        If result.code <> RESULTS.RESULT_CODES.SUCCESS Then Exit Function
        GetURLSingleDataArray = GetXMLSingleArray(tag_name)
        result = GetLastResult()


    End Function

    ''' <summary>
    ''' Returns, in order, the element names of the first record under MAIN or its child sub_tag;
    ''' row_ind is never assigned, so it stays 0 and always selects that first record.
    ''' </summary>
    Function ExtractColumnHeaders(ByRef result As RESULTS.result_struct, Optional ByVal sub_tag As String = "") As String()
        Dim row_ind As Integer
        Dim col_ind As Integer
        Try
            Dim my_main_node As XmlElement

            For col_ind = 0 To m_xml.DocumentElement.ChildNodes.Count - 1
                If m_xml.DocumentElement.ChildNodes.Item(col_ind).Name = "MAIN" Then
                    my_main_node = m_xml.DocumentElement.ChildNodes.Item(col_ind)
                    Exit For
                End If
            Next

            If sub_tag <> "" Then
                For col_ind = 0 To my_main_node.ChildNodes.Count - 1
                    If my_main_node.ChildNodes.Item(col_ind).Name = sub_tag Then
                        my_main_node = my_main_node.ChildNodes.Item(col_ind)
                        Exit For
                    End If
                Next
            End If

            ' With no records, or after an error, the function ends without a value and the caller
            ' gets Nothing; errors are written into the result argument.
            If my_main_node.ChildNodes.Count > 0 Then
                Dim retval(my_main_node.ChildNodes.Item(row_ind).ChildNodes.Count - 1) As String
                For col_ind = 0 To my_main_node.ChildNodes.Item(row_ind).ChildNodes.Count - 1
                    retval(col_ind) = my_main_node.ChildNodes.Item(row_ind).ChildNodes.Item(col_ind).Name
                Next
                Return retval
            End If


        Catch ex As Exception
            result.code = RESULTS.RESULT_CODES.FAILURE
            result.details = ex.ToString
        End Try
    End Function

End Class
