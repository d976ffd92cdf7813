''' <summary>
''' CXML (008): one reply read every way the reader offers, then a reply that carries an error.
''' </summary>
Module CXMLExample
    ''' <summary>
    ''' A reply as a server sends it; TaskIMDataTypesExample reads the same one.
    ''' </summary>
    Public ReadOnly REPLY As String = CXML.MXML.XML_TOP &
        "<REPLY><MAIN>" &
        "<NAMES><NAME>Ann</NAME><NAME>Bo %26 Cy</NAME></NAMES>" &
        "<ROWS><ROW><ID>1</ID><CITY>Oslo</CITY></ROW><ROW><ID>2</ID><CITY>Rome</CITY></ROW></ROWS>" &
        "</MAIN><HEADER><USER>ann</USER><SESSION>42</SESSION></HEADER></REPLY>"

    Sub Run()
        Dim reader As New CXML.CXML
        ' SetXML loads REPLY and returns a result_struct; its code is printed as a number.
        Dim result As CalleVo.RESULTS.result_struct = reader.SetXML(REPLY)
        Console.WriteLine("SetXML code: " & CInt(result.code))
        Console.WriteLine("GetXMLSingleArray(NAMES): " & String.Join(", ", reader.GetXMLSingleArray("NAMES")))
        ' SetHeaders names the columns that GetXMLMultiArray takes from each ROW. The array is
        ' indexed (column, row), so rows(1, 0) is "Oslo", and GetUpperBound(1) is 1 for the two
        ' rows here.
        reader.SetHeaders(New Object() {"ID", "CITY"})
        Dim rows(,) As Object = reader.GetXMLMultiArray("ROWS")
        For row As Integer = 0 To rows.GetUpperBound(1)
            Console.WriteLine("GetXMLMultiArray(ROWS) row " & row & ": ID=" & rows(0, row) & " CITY=" & rows(1, row))
        Next
        Console.WriteLine("ExtractColumnHeaders(ROWS): " & String.Join(", ", reader.ExtractColumnHeaders(result, "ROWS")))
        Dim header As New Hashtable
        ' XML2Hash fills the caller's Hashtable with HEADER's children, keyed by tag, so USER and
        ' SESSION can be read by name.
        reader.XML2Hash(header, "HEADER")
        Console.WriteLine("XML2Hash(HEADER): USER=" & header("USER") & " SESSION=" & header("SESSION"))

        Dim failed As String = CXML.MXML.XML_TOP &
            "<REPLY><MAIN><ERROR>No such site</ERROR><ERROR_CODE>1</ERROR_CODE></MAIN></REPLY>"
        ' A new reader checks the failed reply; the code is printed both as a number and as its
        ' enum name.
        result = New CXML.CXML().CheckError(failed)
        Console.WriteLine("CheckError: code " & CInt(result.code) & " (" & result.code.ToString & "), details """ & result.details & """")
    End Sub
End Module
