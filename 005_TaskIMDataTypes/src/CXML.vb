' Parses an XML reply and returns its MAIN section in one of three forms: a flat array, a 2-D
' array ordered by header, or a hash of names to values. Failures are reported through
' result_struct values. SetXML must run first. It loads the shared XmlDocument and clears the
' cached data hash. XML2Hash then fills that hash, and CheckError reads its ERROR and ERROR_CODE
' entries. The multi-column reader needs SetHeaders to have mapped tag names to column positions.
' GetDataHash and the GetURL wrappers chain these steps on the same instance, so each call
' replaces the document loaded before it.
Imports System.Xml
Imports NUnit.Framework

Public Class CXML
	Dim m_xml_text As String
	Dim m_headers() As Object
	''' <summary>
	''' Name-to-value pairs that CheckError reads. After XML2Hash this is the same Hashtable object
	''' the caller passed in, so later changes the caller makes show here too.
	''' </summary>
	Dim m_data_hash As New Hashtable
	''' <summary>
	''' True once XML2Hash has filled m_data_hash for the current document. SetXML clears it so that
	''' CheckError rereads MAIN.
	''' </summary>
	Dim m_data_hash_set_flag As Boolean
	''' <summary>
	''' Maps each tag name to its 1-based column number, stored as a string. SetHeaders writes it
	''' and only GetXMLMultiArray reads it.
	''' </summary>
	Dim m_header_hash As New Hashtable
	Dim m_xml As New XmlDocument()
	Dim m_error_code As RESULTS.result_struct
	''' <summary>
	''' Loads xml_text into the shared document, which every reader here then uses. A parse failure
	''' returns RES_ERROR with the exception text and also copies it into the last result.
	''' </summary>
	Public Function SetXML(ByVal xml_text As String) As RESULTS.result_struct

		Dim result As New RESULTS.result_struct

		result.code = RESULTS.RESULT_CODES.RES_OK

		m_xml_text = xml_text
		' Reset before parsing, so a failed load cannot leave CheckError reading values from the
		' previous document.
		m_data_hash_set_flag = False
		m_data_hash = New Hashtable
		Try
			' With no resolver, external resources such as DTDs that the text refers to are not
			' fetched during loading.
			m_xml.XmlResolver = Nothing
			m_xml.LoadXml(xml_text)
			result.code = RESULTS.RESULT_CODES.RES_OK
			m_error_code.code = result.code
		Catch ex As Exception
			result.code = RESULTS.RESULT_CODES.RES_ERROR
			result.details = ex.ToString
			m_error_code.code = result.code
			m_error_code.details = ex.ToString
		End Try

		Return result

	End Function

	''' <summary>
	''' SetXML, GetXMLSingleArray, GetXMLMultiArray and OldGetXMLArray update this status.
	''' </summary>
	Public Function GetLastResult() As RESULTS.result_struct

		Return m_error_code

	End Function

	''' <summary>
	''' Maps each header name to its 1-based position as a string, e.g. {"ID","NAME"} gives ID="1",
	''' NAME="2". Each call replaces the map. Passing Nothing leaves the map as it was.
	''' </summary>
	Public Sub SetHeaders(ByVal headers() As Object)
		Dim loop_var As Integer
		Dim header_loop As Integer
		Dim header_list() As String

		m_headers = headers
		If m_headers Is Nothing Then
			Exit Sub
		End If

		ReDim header_list(UBound(m_headers))
		For header_loop = 0 To UBound(m_headers)
			header_list(header_loop) = headers(header_loop)
		Next

		' A repeated name keeps its later position, e.g. {"A","B","A"} maps A to "3".
		m_header_hash.Clear()
		For loop_var = 1 To UBound(header_list) + 1
			m_header_hash(header_list(loop_var - 1)) = CStr(loop_var)
		Next

	End Sub

	''' <summary>
	''' Returns the decoded inner text of each child of MAIN, or of MAIN's first child named
	''' sub_tag, in document order. An unmatched sub_tag leaves the read at MAIN. An empty section
	''' gives a one-element array holding Nothing, and so does an exception. Only the exception sets
	''' RES_XML_ERROR; on success the last result stays as SetXML left it.
	''' </summary>
	Public Function GetXMLSingleArray(Optional ByVal sub_tag As String = "") As Object()
		Dim loop_var As Integer
		Dim xml_data As XmlNode
		Dim result() As Object
		Dim xml_main As XmlNode
		Dim sub_level As XmlNode
		Dim current_record As Integer
		Dim record As Integer
		Dim loop_detail As Integer

		loop_detail = 0
		ReDim result(0)

		Try
			' A missing root or MAIN throws and is caught below.
			For Each xml_data In m_xml.DocumentElement.ChildNodes
				If xml_data.Name = "MAIN" Then
					xml_main = xml_data
					Exit For
				End If
			Next

			' drill down for sub tag
			If sub_tag <> "" Then
				For Each xml_data In xml_main.ChildNodes
					If xml_data.Name = sub_tag Then
						xml_main = xml_data
						Exit For
					End If
				Next
			End If

			If xml_main.ChildNodes.Count > 0 Then
				ReDim result((xml_main.ChildNodes.Count - 1))
			Else
				ReDim result(0)
			End If


			' InnerText joins all descendant text, so <A><X>1</X><Y>2</Y></A> yields "12" before
			' decoding.
			For Each xml_data In xml_main.ChildNodes

				result(loop_detail) = MXML.URLDecode(xml_data.InnerText)
				loop_detail = loop_detail + 1
			Next

			If xml_main.ChildNodes.Count = 0 Then
				ReDim result(0)
			End If

		Catch ex As Exception
			m_error_code.code = RESULTS.RESULT_CODES.RES_XML_ERROR
			m_error_code.details = ex.ToString
			ReDim result(0)
		End Try

		GetXMLSingleArray = result

	End Function

	''' <summary>
	''' Builds a column-by-row array. Dimension 0 is the header position from SetHeaders, and
	''' dimension 1 is the index of each child of MAIN, or of sub_tag. A missing MAIN or any other
	''' exception sets RES_XML_ERROR and returns a 1x1 array holding Nothing.
	''' </summary>
	Public Function GetXMLMultiArray(Optional ByVal sub_tag As String = "") As Object(,)
		Dim loop_var As Integer
		Dim loop_detail As Integer
		Dim result(0, 0) As Object
		Dim xml_main As XmlElement

		Dim temp_row As Integer
		Dim temp_col As Integer

		Try
			For temp_col = 0 To m_xml.DocumentElement.ChildNodes.Count - 1
				If m_xml.DocumentElement.ChildNodes.Item(temp_col).Name = "MAIN" Then
					xml_main = m_xml.DocumentElement.ChildNodes.Item(temp_col)
					Exit For
				End If
			Next


			If sub_tag <> "" Then
				For temp_col = 0 To xml_main.ChildNodes.Count - 1
					If xml_main.ChildNodes.Item(temp_col).Name = sub_tag Then
						xml_main = xml_main.ChildNodes.Item(temp_col)
						Exit For
					End If
				Next
			End If

			If xml_main.ChildNodes.Count > 0 Then
				' The width comes from the header map, not from the XML, so a column that a row
				' lacks stays Nothing.
				ReDim result(m_header_hash.Count - 1, xml_main.ChildNodes.Count - 1)
			Else
				ReDim result(0, 0)
			End If

			For temp_row = 0 To xml_main.ChildNodes.Count - 1

				For temp_col = 0 To xml_main.ChildNodes.Item(temp_row).ChildNodes.Count - 1
					Dim header_index As Integer

					' An unmapped tag returns Nothing, which converts to 0 and is skipped. With
					' headers {"ID","NAME"}, the row <R><NAME>b</NAME><ID>a</ID></R> puts a at
					' (0,row) and b at (1,row), whatever the tag order.
					header_index = m_header_hash(xml_main.ChildNodes.Item(temp_row).ChildNodes.Item(temp_col).Name)

					' Any mapped position is 1 or more, so it tests as True; subtracting 1 turns
					' it into a 0-based column.
					If header_index Then
						result(header_index - 1, temp_row) = MXML.URLDecode(xml_main.ChildNodes.Item(temp_row).ChildNodes.Item(temp_col).InnerText)
					End If

				Next
			Next

			If xml_main.ChildNodes.Count = 0 Then
				ReDim result(0, 0)
			End If


		Catch ex As Exception
			m_error_code.code = RESULTS.RESULT_CODES.RES_XML_ERROR
			m_error_code.details = ex.ToString
			ReDim result(0, 0)
		End Try

		GetXMLMultiArray = result

	End Function

	''' <summary>
	''' Copies each child of the named top-level section into data_hash under the child's name. If
	''' several sections match, the last one wins. A missing section returns RES_OK and leaves the
	''' hash untouched; an exception returns RES_XML_ERROR.
	''' </summary>
	Public Function XML2Hash(ByRef data_hash As Hashtable, ByVal section As String) As RESULTS.result_struct
		Dim loop_detail As Integer
		Dim result As RESULTS.result_struct
		Dim xml_main As XmlElement
		Dim start_time As Double

		Dim top_level_found As Boolean

		start_time = Timer

		result.code = RESULTS.RESULT_CODES.RES_OK

		Try

			For loop_detail = 0 To m_xml.DocumentElement.ChildNodes.Count - 1
				If m_xml.DocumentElement.ChildNodes.Item(loop_detail).Name = section Then
					xml_main = m_xml.DocumentElement.ChildNodes.Item(loop_detail)
					top_level_found = True
				End If
			Next

			If Not top_level_found Then
				result.code = RESULTS.RESULT_CODES.RES_OK
				Return result
			End If

			For loop_detail = 0 To xml_main.ChildNodes.Count - 1
				' Keys are child element names. A repeated name overwrites the earlier value, and
				' keys already in the caller's hash that are absent here are kept.
				data_hash(xml_main.ChildNodes.Item(loop_detail).Name) = MXML.URLDecode(xml_main.ChildNodes.Item(loop_detail).InnerText)
			Next

			' A section that exists but is empty returns RES_ERROR and adds a fixed marker entry.
			' The hash is still cached below and the flag is still set.
			If xml_main.ChildNodes.Count = 0 Then
				result.code = RESULTS.RESULT_CODES.RES_ERROR
				data_hash("ALEX_MORGANS_MAGIC_VALUE_ERROR") = "CAFFEINE IS THE SOLUTION TO FOCUS"
			End If

			' Keeps a reference to the caller's hash so CheckError can read its ERROR entries
			' without parsing again.
			m_data_hash = data_hash
			m_data_hash_set_flag = True
		Catch ex As Exception
			' The exception is reported only in the returned value; the result from GetLastResult
			' is left unchanged.
			result.code = RESULTS.RESULT_CODES.RES_XML_ERROR
			result.details = ex.ToString
			Return result
		End Try

		XML2Hash = result

	End Function

	''' <summary>
	''' Uses the same layout as GetXMLMultiArray, but takes column positions from the headers
	''' argument and leaves the shared header map alone. It resets the last result to RES_OK on
	''' entry. Any exception sets RES_ERROR with no details and returns a 1x1 array.
	''' </summary>
	Public Function OldGetXMLArray(ByVal headers() As String, Optional ByVal sub_tag As String = "") As Object(,)
		Dim loop_var As Integer
		Dim loop_detail As Integer
		Dim result(0, 0) As Object
		Dim header_hash As New Hashtable
		Dim xml_main As XmlElement
		Dim header_index As Integer
		Dim header_list() As String

		Dim temp_row As Integer
		Dim temp_col As Integer

		m_error_code.code = RESULTS.RESULT_CODES.RES_OK

		Try
			' A headers argument of Nothing throws at UBound and ends up in the catch.
			ReDim header_list(UBound(headers))
			For loop_var = 0 To UBound(headers)
				header_list(loop_var) = headers(loop_var)
			Next
			' Sized first from the root's child count, then sized again once the MAIN section's
			' row count is known.
			ReDim result(UBound(header_list), m_xml.DocumentElement.ChildNodes.Count - 1)
			For loop_var = 1 To UBound(header_list) + 1
				header_hash(header_list(loop_var - 1)) = CStr(loop_var)
			Next

			For loop_detail = 0 To m_xml.DocumentElement.ChildNodes.Count - 1
				If m_xml.DocumentElement.ChildNodes.Item(loop_detail).Name = "MAIN" Then
					xml_main = m_xml.DocumentElement.ChildNodes.Item(loop_detail)
					Exit For
				End If
			Next


			If sub_tag <> "" Then
				For temp_col = 0 To xml_main.ChildNodes.Count - 1
					If xml_main.ChildNodes.Item(temp_col).Name = sub_tag Then
						xml_main = xml_main.ChildNodes.Item(temp_col)
						Exit For
					End If
				Next
			End If

			If xml_main.ChildNodes.Count > 0 Then
				ReDim result(UBound(header_list), xml_main.ChildNodes.Count - 1)
			Else
				ReDim result(0, 0)
			End If

			For temp_row = 0 To xml_main.ChildNodes.Count - 1
				For temp_col = 0 To xml_main.ChildNodes.Item(temp_row).ChildNodes.Count - 1
					header_index = header_hash(xml_main.ChildNodes.Item(temp_row).ChildNodes.Item(temp_col).Name)
					If header_index Then
						result(header_index - 1, temp_row) = MXML.URLDecode(xml_main.ChildNodes.Item(temp_row).ChildNodes.Item(temp_col).InnerText)
					End If

				Next
			Next

			If xml_main.ChildNodes.Count = 0 Then
				ReDim result(0, 0)
			End If

		Catch ex As Exception
			ReDim result(0, 0)
			m_error_code.code = RESULTS.RESULT_CODES.RES_ERROR
		End Try

		OldGetXMLArray = result

	End Function




	''' <summary>
	''' m_data_hash is filled from MAIN unless XML2Hash has already read it since the last SetXML.
	''' </summary>
	Public Function CheckError(Optional ByVal in_string As String = "") As RESULTS.result_struct
		Dim result As RESULTS.result_struct
		Dim temp_hash As New Hashtable

		result.code = RESULTS.RESULT_CODES.RES_OK

		' Passing text reloads the document, which also clears the cached hash, so the block below
		' rereads MAIN.
		If in_string <> "" Then
			result = SetXML(in_string)
			If result.code <> RESULTS.RESULT_CODES.RES_OK Then
				Return result
			End If
		End If

		If Not m_data_hash_set_flag Then
			' Fills a fresh local hash, which XML2Hash then caches as m_data_hash.
			result = XML2Hash(temp_hash, "MAIN")
			If result.code <> RESULTS.RESULT_CODES.RES_OK Then
				Return result
			End If
		End If

		' A missing key gives Nothing, which reads as an empty string and converts to RES_OK (0),
		' so a reply with neither entry counts as success. A present code converts implicitly,
		' e.g. "4" becomes RES_PARAMETER_WRONG.
		result.details = m_data_hash("ERROR")
		result.code = m_data_hash("ERROR_CODE")
		' ERROR text without an ERROR_CODE is still an error.
		If result.details <> "" And result.code = RESULTS.RESULT_CODES.RES_OK Then
			result.code = RESULTS.RESULT_CODES.RES_ERROR
		End If

		CheckError = result

	End Function
	''' <summary>
	''' Loads in_string, copies MAIN into in_hash, then checks that hash for error entries. Each
	''' step returns early on a non-OK result.
	''' </summary>
	Public Function GetDataHash(ByVal in_string As String, ByRef in_hash As Hashtable, ByRef out_hash As Hashtable, Optional ByVal no_loading As Boolean = False) As RESULTS.result_struct
		Dim result As RESULTS.result_struct

		result = SetXML(in_string)
		If result.code <> RESULTS.RESULT_CODES.RES_OK Then
			Return result
		End If
		result = XML2Hash(in_hash, "MAIN")

		If result.code <> RESULTS.RESULT_CODES.RES_OK Then
			Return result
		End If

		' Called without text, so CheckError reuses the hash that XML2Hash just cached instead of
		' parsing again.
		result = CheckError()
		If result.code <> RESULTS.RESULT_CODES.RES_OK Then
			Return result
		End If


		Return result

	End Function

	''' <summary>
	''' Parses in_string on this instance, applies the headers and reads the multi-column array
	''' under tag_name, replacing the document and header map. The result argument is both input and
	''' output: a non-OK value on entry returns Nothing without parsing, so a chain of calls sharing
	''' one result stops after the first failure.
	''' </summary>
	Public Function GetURLMultiDataArray(ByVal in_string As String, ByVal headers() As String, ByRef data_hash As Hashtable, ByRef result As RESULTS.result_struct, ByVal tag_name As String, Optional ByVal no_loading As Boolean = False) As Object(,)
		Dim xml As New CXML
		Dim return_value(,) As Object

		If result.code <> RESULTS.RESULT_CODES.RES_OK Then
			Exit Function
		End If

		result = SetXML(in_string)
		If result.code <> RESULTS.RESULT_CODES.RES_OK Then
			Exit Function
		End If

		SetHeaders(headers)
		return_value = GetXMLMultiArray(tag_name)
		' GetXMLMultiArray records a failure in the last result.
		result = GetLastResult()

		Return return_value

	End Function

	''' <summary>
	''' Same entry guard and result handling as the multi-column wrapper, but no header map is
	''' needed or changed.
	''' </summary>
	Public Function GetURLSingleDataArray(ByVal in_string As String, ByRef data_hash As Hashtable, ByRef result As RESULTS.result_struct, ByVal tag_name As String, Optional ByVal no_loading As Boolean = False) As Object()
		Dim xml As New CXML
		Dim return_value() As Object

		If result.code <> RESULTS.RESULT_CODES.RES_OK Then
			Exit Function
		End If

		result = SetXML(in_string)
		If result.code <> RESULTS.RESULT_CODES.RES_OK Then
			Exit Function
		End If

		return_value = GetXMLSingleArray(tag_name)
		result = GetLastResult()

		Return return_value

	End Function





	''' <summary>
	''' Returns the tag names of the first row's children under MAIN, or under sub_tag; e.g.
	''' &lt;MAIN&gt;&lt;R&gt;&lt;ID/&gt;&lt;NAME/&gt;&lt;/R&gt;&lt;/MAIN&gt; gives {"ID","NAME"}. An
	''' empty section returns Nothing. A failure sets RES_ERROR in the ByRef result, not in the last
	''' result, and success leaves that result unchanged.
	''' </summary>
	Public Function ExtractColumnHeaders(ByRef result As RESULTS.result_struct, Optional ByVal sub_tag As String = "") As String()
		Dim temp_row As Integer
		Dim temp_col As Integer
		Dim header() As String
		Dim i As Integer
		Dim xml_main As XmlElement

		Try


			For temp_col = 0 To m_xml.DocumentElement.ChildNodes.Count - 1
				If m_xml.DocumentElement.ChildNodes.Item(temp_col).Name = "MAIN" Then
					xml_main = m_xml.DocumentElement.ChildNodes.Item(temp_col)
					Exit For
				End If
			Next


			If sub_tag <> "" Then
				For temp_col = 0 To xml_main.ChildNodes.Count - 1
					If xml_main.ChildNodes.Item(temp_col).Name = sub_tag Then
						xml_main = xml_main.ChildNodes.Item(temp_col)
						Exit For
					End If
				Next
			End If


			If xml_main.ChildNodes.Count > 0 Then
				' temp_row is never assigned, so it stays 0 and only the first row's tags are
				' read.
				ReDim header(xml_main.ChildNodes.Item(temp_row).ChildNodes.Count - 1)
				For temp_col = 0 To xml_main.ChildNodes.Item(temp_row).ChildNodes.Count - 1
					header(temp_col) = xml_main.ChildNodes.Item(temp_row).ChildNodes.Item(temp_col).Name
				Next
			End If
		Catch ex As Exception
			result.code = RESULTS.RESULT_CODES.RES_ERROR
			result.details = ex.ToString
		End Try

		Return header

	End Function

End Class

''' <summary>
''' NUnit fixture for the XML helpers.
''' </summary>
<TestFixture()> Public Class TestCXML

	Public Sub New()
		MyBase.New()
	End Sub

	<SetUp()> Public Sub Init()
		' Any Initialization Tasks go here
	End Sub

	''' <summary>
	''' Round-trips four keys through the MXML build, assemble and parse helpers, then checks that
	''' each value read back from MAIN equals the original.
	''' </summary>
	<Test()> Public Sub BuildXML_XML2Hash_AssembleXML()

		Dim test_hash As New Hashtable
		Dim test_hash_out As New Hashtable
		Dim xml_out As String
		Dim result As RESULTS.result_struct
		With test_hash
			.Item("A") = "Hey"
			.Item("B") = "Hoo"
			.Item("C") = "Boo"
			.Item("D") = "Moo"
		End With
		xml_out = MXML.BuildXML(test_hash, "")
		xml_out = MXML.AssembleXML("GOOD", xml_out, "", "")
		result = MXML.XML2Hash(xml_out, test_hash_out, "MAIN")

		With test_hash_out
			Assert.AreEqual(test_hash("A"), test_hash_out("A"), "Match Wrong")
			Assert.AreEqual(test_hash("B"), test_hash_out("B"), "Match Wrong")
			Assert.AreEqual(test_hash("C"), test_hash_out("C"), "Match Wrong")
			Assert.AreEqual(test_hash("D"), test_hash_out("D"), "Match Wrong")
		End With

	End Sub

	<Test()> Public Sub Array2XML()

	End Sub

	<Test()> Public Sub HashArray2XML()

	End Sub

	<Test()> Public Sub MDArray2XML()

	End Sub

	<Test()> Public Sub URLEncode_URLDecode()

	End Sub


	<Test()> Public Sub GetDataHash()

	End Sub

	<Test()> Public Sub GetURLDataArray()
	End Sub

	<Test()> Public Sub ExtractColumnHeaders()

	End Sub

End Class
