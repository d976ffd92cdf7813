''' <summary>
''' What the library does that TestCXML does not test: MXML round trips, CXML replies, GetResult and a drag.
''' </summary>
<TestFixture()> Public Class TaskIMDataTypesTests
    <Test()> Public Sub Array2XML_XML2Array()
        ' First index is the column, second the row.
        Dim table(,) As Object = {{"1", "2"}, {"Ann & Bo", "<Cy>"}}
        ' The expected table comes back only if the text holding "&" and "<" survives the trip to
        ' XML and back unchanged, with columns read in the order these names give.
        Dim columns() As String = {"ID", "NAME"}
        Dim xml As String = MXML.AssembleXML("LIST", MXML.Array2XML(table, columns))
        Assert.AreEqual(table, MXML.XML2Array(xml, columns, ""))
    End Sub

    <Test()> Public Sub HashArray2XML_XML2HashArray()
        Dim first As New Hashtable, second As New Hashtable, back() As Hashtable
        first("ID") = "1" : first("NAME") = "Ann"
        second("ID") = "2" : second("NAME") = "Bo's"
        Dim xml As String = MXML.AssembleXML("LIST", MXML.HashArray2XML(New Hashtable() {first, second}, "ROW"))
        ' back starts as Nothing, so the comparison below passes only if this call fills it with
        ' both rows.
        Assert.AreEqual(RESULTS.RESULT_CODES.RES_OK, MXML.XML2HashArray(xml, back, "").code)
        Assert.AreEqual(New Hashtable() {first, second}, back)
    End Sub

    <Test()> Public Sub MXML_TextNotXML()
        Dim back() As Hashtable
        ' Plain text from an unavailable service gives an XML error code instead of an exception.
        Assert.AreEqual(RESULTS.RESULT_CODES.RES_XML_ERROR, MXML.XML2HashArray("Service unavailable", back, "").code)
        ' MAIN and LIST are never closed, so the expected result is Nothing, not a partial table.
        Assert.IsNull(MXML.XML2Array("<LIST><MAIN><ROW><ID>1</ID></ROW>", New String() {"ID"}, ""))
    End Sub

    <Test()> Public Sub URLEncode_URLDecode()
        Dim text As String = "50% <off> & ""free"" 'now'" & vbCrLf & "[a|b]~"
        Dim encoded As String = MXML.URLEncode(text)
        ' Each mark here becomes "%" and two uppercase hex digits, so "%" is %25 and CR LF is
        ' %0D%0A, while spaces stay as they are.
        Assert.AreEqual("50%25 %3Coff%3E %26 %22free%22 %27now%27%0D%0A%5Ba%7Cb%5D%7E", encoded)
        Assert.AreEqual(text, MXML.URLDecode(encoded))
    End Sub

    <Test()> Public Sub GetResult_BothWays()
        Dim failed As RESULTS.result_struct
        failed.code = RESULTS.RESULT_CODES.RES_SECURITY
        failed.details = "no access"
        ' GetResult is used both ways: a result_struct to XML, and a REPLY document back to a
        ' result_struct, so both code and details must survive.
        Dim back As RESULTS.result_struct = GetResult(MXML.AssembleXML("REPLY", MXML.BuildXML(GetResult(failed))))
        Assert.AreEqual(failed, back)
    End Sub

    ''' <summary>
    ''' Errors a reply carries, or a section that cannot be read, are reported as failures.
    ''' </summary>
    <Test()> Public Sub CXML_ErrorsReported()
        Dim reader As New CXML
        ' An ERROR element in the reply yields RES_ERROR with the element's text as details.
        Dim result As RESULTS.result_struct = reader.CheckError(MXML.AssembleXML("REPLY", "<ERROR>No such site</ERROR>"))
        Assert.AreEqual(RESULTS.RESULT_CODES.RES_ERROR, result.code)
        Assert.AreEqual("No such site", result.details)
        ' An empty REPLY is also a failure.
        Assert.AreEqual(RESULTS.RESULT_CODES.RES_ERROR, GetResult(MXML.AssembleXML("REPLY", "")).code)
        reader.SetXML("Service unavailable")
        Assert.AreEqual(RESULTS.RESULT_CODES.RES_XML_ERROR, reader.XML2Hash(New Hashtable, "MAIN").code)
        ' A reply with only a HEADER and no ERROR passes the check.
        Assert.AreEqual(RESULTS.RESULT_CODES.RES_OK, reader.CheckError(MXML.XML_TOP & "<REPLY><HEADER><USER>ann</USER></HEADER></REPLY>").code)
    End Sub

    ''' <summary>
    ''' A reply without the XML declaration is read; a new header list replaces the old one.
    ''' </summary>
    <Test()> Public Sub CXML_ReplyWithoutDeclaration_NewHeaders()
        Dim reader As New CXML
        reader.SetXML("<REPLY><MAIN><ROWS><ROW><ID>1</ID><CITY>Oslo</CITY></ROW></ROWS></MAIN></REPLY>")
        reader.SetHeaders(New Object() {"ID", "CITY"})
        ' This list replaces the one before, so only CITY is read: one row of one column.
        reader.SetHeaders(New Object() {"CITY"})
        Assert.AreEqual(New Object(,) {{"Oslo"}}, reader.GetXMLMultiArray("ROWS"))
    End Sub

    <Test()> Public Sub DragStartedSuccessfulCompleted()
        Dim drag As New CDragDrop
        drag.StartDrag(7, CDragDrop.DRAG_ITEM_TYPE.MESSAGE)
        Assert.AreEqual(CDragDrop.DRAG_ITEM_TYPE.MESSAGE, drag.item_type)
        Assert.IsFalse(drag.successful)
        drag.DragSuccessful()
        Assert.IsTrue(drag.successful)
        ' DragComplete clears the id, type and success flag, so the 7 and MESSAGE set above are
        ' gone.
        drag.DragComplete()
        Assert.AreEqual(0, drag.item_id)
        Assert.AreEqual(CDragDrop.DRAG_ITEM_TYPE.NOT_SET, drag.item_type)
        Assert.IsFalse(drag.successful)
    End Sub
End Class
