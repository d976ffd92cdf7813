''' <summary>
''' One short example per library: mono Examples.exe CalleVo|CXML|TaskIMDataTypes|TorviBex|ElriNia|DBaseObject
''' </summary>
Module MExamples
    Sub Main(ByVal args() As String)
        Select Case If(args.Length > 0, args(0), "")
            Case "CalleVo" : CalleVoExample.Run()
            Case "CXML" : CXMLExample.Run()
            Case "TaskIMDataTypes" : TaskIMDataTypesExample.Run()
            Case "TorviBex" : TorviBexExample.Run()
            Case "ElriNia" : ElriNiaExample.Run()
            Case "DBaseObject" : DBaseObjectExample.Run()
            Case Else : Console.WriteLine("Usage: mono Examples.exe CalleVo|CXML|TaskIMDataTypes|TorviBex|ElriNia|DBaseObject")
        End Select
    End Sub
End Module
