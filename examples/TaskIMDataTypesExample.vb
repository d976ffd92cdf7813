''' <summary>
''' TaskIMDataTypes (005): its MXML round trips, its CXML reading CXMLExample's reply, GetResult
''' both ways and a drag.
''' </summary>
Module TaskIMDataTypesExample
    Sub Run()
        Dim hash As New Hashtable, back As New Hashtable
        hash("SITE") = "Sunny <Flats>" : hash("ROOMS") = "3"
        Dim xml As String = TaskIMDataTypes.MXML.AssembleXML("LISTING", TaskIMDataTypes.MXML.BuildXML(hash))
        Console.WriteLine("BuildXML + AssembleXML:" & vbLf & xml.Replace(vbCr, "").TrimEnd())
        TaskIMDataTypes.MXML.XML2Hash(xml, back, "MAIN")
        Console.WriteLine("XML2Hash: SITE=" & back("SITE") & " ROOMS=" & back("ROOMS"))

        Dim table(,) As Object = {{"1", "2"}, {"Oslo", "Rome"}}   ' (column, row)
        Dim columns() As String = {"ID", "CITY"}
        xml = TaskIMDataTypes.MXML.AssembleXML("TABLE", TaskIMDataTypes.MXML.Array2XML(table, columns))
        Dim table_back(,) As Object = TaskIMDataTypes.MXML.XML2Array(xml, columns, "")
        Console.WriteLine("Array2XML -> XML2Array: " & table_back(0, 0) & "=" & table_back(1, 0) & ", " & table_back(0, 1) & "=" & table_back(1, 1))

        Dim rows() As Hashtable = {New Hashtable From {{"ID", "1"}, {"CITY", "Oslo"}}, New Hashtable From {{"ID", "2"}, {"CITY", "Rome"}}}
        Dim rows_back() As Hashtable
        xml = TaskIMDataTypes.MXML.AssembleXML("TABLE", TaskIMDataTypes.MXML.HashArray2XML(rows, "ROW"))
        TaskIMDataTypes.MXML.XML2HashArray(xml, rows_back, "")
        Console.WriteLine("HashArray2XML -> XML2HashArray: " & rows_back.Length & " rows, second CITY=" & rows_back(1)("CITY"))

        Dim encoded As String = TaskIMDataTypes.MXML.URLEncode("Bo & Cy <b>50%</b>")
        Console.WriteLine("URLEncode: " & encoded & "  URLDecode: " & TaskIMDataTypes.MXML.URLDecode(encoded))

        Dim reader As New TaskIMDataTypes.CXML
        reader.SetXML(CXMLExample.REPLY)
        Console.WriteLine("CXML GetXMLSingleArray(NAMES): " & String.Join(", ", reader.GetXMLSingleArray("NAMES")))
        reader.SetHeaders(New Object() {"ID", "CITY"})
        Dim multi(,) As Object = reader.GetXMLMultiArray("ROWS")
        Console.WriteLine("CXML GetXMLMultiArray(ROWS): " & multi(0, 0) & "=" & multi(1, 0) & ", " & multi(0, 1) & "=" & multi(1, 1))

        Dim failed As TaskIMDataTypes.RESULTS.result_struct
        failed.code = TaskIMDataTypes.RESULTS.RESULT_CODES.RES_SECURITY
        failed.details = "no access"
        Dim result_hash As Hashtable = TaskIMDataTypes.GetResult(failed)
        Console.WriteLine("GetResult(result): ERROR_CODE=" & result_hash("ERROR_CODE") & " ERROR=" & result_hash("ERROR"))
        Dim result As TaskIMDataTypes.RESULTS.result_struct = TaskIMDataTypes.GetResult(TaskIMDataTypes.MXML.AssembleXML("REPLY", TaskIMDataTypes.MXML.BuildXML(result_hash)))
        Console.WriteLine("GetResult(reply): " & result.code.ToString & ", """ & result.details & """")

        Dim drag As New TaskIMDataTypes.CDragDrop
        drag.StartDrag(7, TaskIMDataTypes.CDragDrop.DRAG_ITEM_TYPE.MESSAGE)
        Console.WriteLine("StartDrag: item " & drag.item_id & ", " & drag.item_type.ToString & ", successful " & drag.successful)
        drag.DragSuccessful()
        Console.WriteLine("DragSuccessful: successful " & drag.successful)
        drag.DragComplete()
        Console.WriteLine("DragComplete: item " & drag.item_id & ", " & drag.item_type.ToString & ", successful " & drag.successful)
    End Sub
End Module
