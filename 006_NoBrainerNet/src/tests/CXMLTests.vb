Imports NUnit.Framework

''' <summary>
''' The program's own reply reader (CXML.vb): errors a reply carries, or a section that cannot be
''' read, are failures; a reply without the XML declaration is read, and a new header list replaces
''' the old one.
''' </summary>
<TestFixture()> Public Class CXMLTests
    <Test()> Public Sub ErrorsReported()
        Dim reader As New CXML
        Dim result As CalleVo.RESULTS.result_struct = reader.CheckError(MXML.XML_TOP & "<REPLY><MAIN><ERROR>No such site</ERROR></MAIN></REPLY>")
        Assert.AreEqual(CalleVo.RESULTS.RESULT_CODES.FAILURE, result.code)
        Assert.AreEqual("No such site", result.details)
        reader.SetXML("Service unavailable")
        Assert.AreEqual(CalleVo.RESULTS.RESULT_CODES.XML_ERROR, reader.XML2Hash(New Hashtable, "MAIN").code)
        Dim no_main As String = MXML.XML_TOP & "<REPLY><HEADER><USER>ann</USER></HEADER></REPLY>"
        result = New CalleVo.RESULTS.result_struct
        reader.GetURLMultiDataArray(no_main, New String() {"ID"}, Nothing, result, "ROWS")
        Assert.AreEqual(CalleVo.RESULTS.RESULT_CODES.XML_ERROR, result.code)
        Assert.AreEqual(CalleVo.RESULTS.RESULT_CODES.SUCCESS, reader.CheckError(no_main).code)
    End Sub

    <Test()> Public Sub ReplyWithoutDeclaration_NewHeaders()
        Dim reader As New CXML
        reader.SetXML("<REPLY><MAIN><ROWS><ROW><ID>1</ID><CITY>Oslo</CITY></ROW></ROWS></MAIN></REPLY>")
        reader.SetHeaders(New Object() {"ID", "CITY"})
        reader.SetHeaders(New Object() {"CITY"})
        Assert.AreEqual(New Object(,) {{"Oslo"}}, reader.GetXMLMultiArray("ROWS"))
    End Sub
End Class
