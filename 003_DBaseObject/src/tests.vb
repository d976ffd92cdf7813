' NUnit fixture that checks two things. CBasicCollection instances must count and remove objects
' independently of each other. A CBasicObject subclass must round-trip through XML with one field
' of each export type. test_basic_object fills its fields with random values and compares them
' against a copy rebuilt from its own XML.
Imports System
Imports NUnit.Framework
Imports ElriNia

<TestFixture()> _
Public Class Testing
    <SetUp()> _
    Public Sub Setup()

    End Sub

    ''' <summary>
    ''' The ids are taken from different collections at different rounds. Removing from one
    ''' collection must leave the other's count unchanged, which would catch state shared between
    ''' instances.
    ''' </summary>
    <Test()> Public Sub TestCollection()
        Dim i As Integer
        Dim coll As New CBasicCollection
        Dim coll_two As New CBasicCollection
        Dim id, id_two As Integer
        id = 0
        id_two = 0
        For i = 1 To 10
            Dim bo As New test_basic_object
            Dim bo_two As New test_basic_object
            bo.GenerateData()
            bo_two.GenerateData()
            If i = 3 Then
                id = bo.id
            End If
            If i = 4 Then
                id_two = bo_two.id
            End If
            coll.Add(bo)
            coll_two.Add(bo_two)
        Next

        Assert.AreEqual(coll.Count, 10)
        Assert.AreEqual(coll_two.Count, 10)
        coll.Remove(id)
        Assert.AreEqual(coll.Count, 9)
        Assert.AreEqual(coll_two.Count, 10)
        coll_two.Remove(id_two)
        Assert.AreEqual(coll.Count, 9)
        Assert.AreEqual(coll_two.Count, 9)
    End Sub

    <Test()> Public Sub TestBaseObject()
        '----------------------------------------
        '--See if our xml import/export is working.
        Dim i As Integer
        ' Ten rounds with fresh random data; each round stops on the first field that does not
        ' survive export and reload.
        For i = 1 To 10
            Dim bo As New test_basic_object
            Dim xml As String
            Console.Write(".")
            bo.GenerateData()
            xml = bo.GetXML(0)
            xml = CXML.MXML.AssembleXML("NEW", xml, "", "")
            bo.LoadDataForComparison(xml)
        Next
    End Sub

    <Test()> Public Sub TestBaseObjectMultiThreaded()

    End Sub

    <Test()> Public Sub TestEngine()

    End Sub
End Class

Public Class test_basic_object
    Inherits CBasicObject
    ''' <summary>
    ''' Each attribute maps a public field to an XML tag and an export type used by GetXML and
    ''' LoadXML.
    ''' </summary>
    <XMLExport("TEST_STRING", XMLExportAttribute.EXPORT_TYPE.EX_STRING)> Public m_string As String
    <XMLExport("TEST_BOOLEAN", XMLExportAttribute.EXPORT_TYPE.EX_BOOLEAN)> Public m_boolean As Boolean
    <XMLExport("TEST_COLLECTION", XMLExportAttribute.EXPORT_TYPE.EX_COLLECTION)> Public m_collection As New Collection
    <XMLExport("TEST_HASH", XMLExportAttribute.EXPORT_TYPE.EX_HASH)> Public m_hash As New Hashtable
    <XMLExport("TEST_INTEGER_ARRAY", XMLExportAttribute.EXPORT_TYPE.EX_INTEGER_ARRAY)> Public m_integer_array() As Integer
    <XMLExport("TEST_INTEGER", XMLExportAttribute.EXPORT_TYPE.EX_INTEGER)> Public m_integer As Integer
    <XMLExport("TEST_LONG", XMLExportAttribute.EXPORT_TYPE.EX_LONG)> Public m_long As Long
    <XMLExport("TEST_DECIMAL", XMLExportAttribute.EXPORT_TYPE.EX_DECIMAL)> Public m_decimal As Decimal
    Public Function GenerateData()
        Dim i As Integer
        m_string = MTestCommon.GenerateString(0, 1000)
        m_boolean = MTestCommon.GenerateBoolean()
        ' Reseeds the generator before the random counts below.
        Randomize()
        ' 100 * Rnd() is rounded to an Integer for the bound, so 0 to 100 items are added; for
        ' example, 0.374 gives 37.
        For i = 1 To 100 * Rnd()
            m_collection.Add(MTestCommon.GenerateNormalString(0, 100))
        Next
        For i = 1 To 100 * Rnd()
            ' A repeated key overwrites its entry, so the hash can end up with fewer entries than
            ' loop rounds.
            m_hash(MTestCommon.GenerateNormalString(0, 100)) = MTestCommon.GenerateNormalString(0, 100)
        Next
        m_integer = MTestCommon.GenerateInteger(0, 1000)
        m_long = MTestCommon.GenerateLong(0, 100000000000000)
        ' The / operator divides as floating point, and the Double result is converted to Decimal
        ' on assignment; for example, 500 and 3 give about 166.67.
        m_decimal = MTestCommon.GenerateInteger(0, 1000) / MTestCommon.GenerateInteger(1, 1000)
    End Function

    ''' <summary>
    ''' Loads the XML into a new instance and asserts each scalar field. Hashes and collections are
    ''' compared with the shared helpers.
    ''' </summary>
    Public Function LoadDataForComparison(ByVal in_xml As String)
        Dim bo As test_basic_object
        bo = New test_basic_object
        bo.LoadXML(in_xml)
        Assert.AreEqual(m_string, bo.m_string, "strings not same")
        Assert.AreEqual(m_integer, bo.m_integer, "integers not same")
        Assert.AreEqual(m_boolean, bo.m_boolean, "booleans not same")
        Assert.AreEqual(m_long, bo.m_long, "longs not same")
        Assert.AreEqual(m_decimal, bo.m_decimal, "Decimals not same")
        MTestCommon.CompareHashes(m_hash, bo.m_hash)
        MTestCommon.CompareCollections(m_collection, bo.m_collection)
    End Function
End Class
