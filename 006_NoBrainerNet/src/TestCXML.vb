Imports NUnit.Framework
Imports CalleVo
<TestFixture()> _
Public Class TestCXML

    ''' <summary>
    ''' Runs before each test and prepares nothing, so each test builds its own tables.
    ''' </summary>
    <SetUp()> Public Sub Init()
    End Sub

    ''' <summary>
    ''' Round trip: four keys are turned into XML with MXML.BuildXML, wrapped with AssembleXML under
    ''' "GOOD", then read back from the MAIN section with MXML.XML2Hash. Each value must come back
    ''' unchanged, so the builder and reader must agree on tag names and encoding.
    ''' </summary>
    <Test()> Public Sub BuildXML_XML2Hash_AssembleXML()
        Dim data_hash As New Hashtable
        Dim result_hash As New Hashtable
        With data_hash
            .Item("A") = "Hey"
            .Item("B") = "Hoo"
            .Item("C") = "Boo"
            .Item("D") = "Moo"
        End With
        Dim xml_string As String = MXML.BuildXML(data_hash, "")
        xml_string = MXML.AssembleXML("GOOD", xml_string)
        Dim xml_result As RESULTS.result_struct = MXML.XML2Hash(xml_string, result_hash, "MAIN")

        With result_hash
            Assert.AreEqual(data_hash.Item("A"), .Item("A"), "Match Wrong")
            Assert.AreEqual(data_hash.Item("B"), .Item("B"), "Match Wrong")
            Assert.AreEqual(data_hash.Item("C"), .Item("C"), "Match Wrong")
            Assert.AreEqual(data_hash.Item("D"), .Item("D"), "Match Wrong")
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
