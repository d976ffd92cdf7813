Imports NUnit.Framework
Imports CalleVo.RESULTS

<TestFixture()> Public Class DBaseObjectTests
    ''' <summary>
    ''' A record and its collection declared the way PropertyRental declares its own.
    ''' </summary>
    Public Class CRecord
        Inherits CBasicObject
        <XMLExportAttribute("NAME", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Public m_name As String
        <XMLExportAttribute("ACTIVE", XMLExportAttribute.EXPORT_TYPE.XT_BOOLEAN)> Public m_active As Boolean
        <XMLExportAttribute("BEDS", XMLExportAttribute.EXPORT_TYPE.XT_INTEGER)> Public m_beds As Integer
        <XMLExportAttribute("UNITS", XMLExportAttribute.EXPORT_TYPE.XT_COLLECTION)> Public m_units As New Collection
    End Class

    Public Class CRecordCollection
        Inherits CBasicCollection
        Public Sub New()
            m_base_object_type = GetType(CRecord)
        End Sub
    End Class

    Private m_folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())

    <OneTimeSetUp()> Public Sub MakeFolder()
        IO.Directory.CreateDirectory(m_folder)
    End Sub

    <OneTimeTearDown()> Public Sub DropFolder()
        IO.Directory.Delete(m_folder, True)
    End Sub

    <Test()> Public Sub ObjectSavedToFileLoadsBack()
        Dim rec As New CRecord, loaded As New CRecord, file As String = IO.Path.Combine(m_folder, "SPLASH.data")
        rec.m_name = "Smith & Sons' <b>""flat""</b> 50% off" & vbCrLf & "caf" & ChrW(233) & " " & ChrW(8217)
        rec.m_active = True
        rec.m_beds = 3
        rec.m_units.Add(4)
        rec.m_units.Add(9)
        Assert.AreEqual(RESULT_CODES.RES_OK, rec.Save(file).code)
        Dim result As result_struct = loaded.Load(file)
        Assert.AreEqual(RESULT_CODES.RES_OK, result.code, result.details)
        Assert.AreEqual(rec.id, loaded.id)
        Assert.AreEqual(rec.m_name, loaded.m_name)
        Assert.IsTrue(loaded.m_active)
        Assert.AreEqual(3, loaded.m_beds)
        CollectionAssert.AreEqual(rec.m_units, loaded.m_units)
    End Sub

    ''' <summary>
    ''' A collection saved and loaded into a new one; ids loaded keep later new objects above them.
    ''' </summary>
    <Test()> Public Sub CollectionSavedToFileLoadsBack()
        Dim coll As New CRecordCollection, loaded As New CRecordCollection, file As String = IO.Path.Combine(m_folder, "UNIT.data")
        Dim a As New CRecord, b As New CRecord
        a.id = 1000000
        a.m_name = "a"
        a.m_units.Add(7)
        b.m_name = "b"
        coll.Add(a)
        coll.Add(b)
        Assert.AreEqual(RESULT_CODES.RES_OK, coll.Save(file).code)
        Assert.AreEqual(RESULT_CODES.RES_OK, loaded.Load(file).code)
        Assert.AreEqual(2, loaded.Count)
        Assert.AreEqual("a", loaded.GetFromID(a.id).m_name)
        CollectionAssert.AreEqual(a.m_units, loaded.GetFromID(a.id).m_units)
        Assert.AreEqual("b", loaded.GetFromID(b.id).m_name)
        Assert.AreEqual(0, loaded.GetFromID(b.id).m_units.Count)
        Assert.Greater(New CRecord().id, a.id)
    End Sub

    ''' <summary>
    ''' A saved note without text fails its validation: loading it alone or in a collection says so.
    ''' </summary>
    <Test()> Public Sub InvalidNoteLoadFails()
        Dim coll As New SyncNoteCollection, note As New SyncNote("")
        coll.Add(note)
        note.Save(IO.Path.Combine(m_folder, "NOTE.data"))
        coll.Save(IO.Path.Combine(m_folder, "NOTE_COLLECTION.data"))
        Assert.AreNotEqual(RESULT_CODES.RES_OK, New SyncNote().Load(IO.Path.Combine(m_folder, "NOTE.data")).code)
        Assert.AreNotEqual(RESULT_CODES.RES_OK, New SyncNoteCollection().Load(IO.Path.Combine(m_folder, "NOTE_COLLECTION.data")).code)
    End Sub

    ''' <summary>
    ''' A collection without an object type cannot create its element: the load fails, and later
    ''' changes are still announced.
    ''' </summary>
    <Test()> Public Sub FailedLoadKeepsAnnouncingChanges()
        Dim records As New CRecordCollection, coll As New CBasicCollection, changes As Integer
        records.Add(New CRecord)
        AddHandler coll.changed, Sub() changes += 1
        Assert.AreNotEqual(RESULT_CODES.RES_OK, coll.LoadXML(records.GetXML()).code)
        coll.Add(New CRecord)
        Assert.AreEqual(1, changes)
    End Sub

    ''' <summary>
    ''' An engine's data file missing, or a folder where it is to be written: both are reported.
    ''' </summary>
    <Test()> Public Sub EngineDataFailuresReported()
        Dim engine As New SyncNoteEngine, folder As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = m_folder
        Try
            Assert.AreNotEqual(RESULT_CODES.RES_OK, engine.LoadData().code)
            IO.Directory.CreateDirectory("NOTES.data")
            Assert.AreNotEqual(RESULT_CODES.RES_OK, engine.SaveData().code)
        Finally
            Environment.CurrentDirectory = folder
        End Try
    End Sub

    ''' <summary>
    ''' An engine with no sync server does not send an add; its "Not connected" box is closed as it shows.
    ''' </summary>
    <Test()> Public Sub AddWithoutServerFails()
        Dim closer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each frm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).ToArray()
                                        frm.Close()
                                    Next
                                End Sub
        closer.Start()
        Assert.AreEqual(RESULT_CODES.RES_COMM_FAILURE, New SyncNoteEngine().Add(New SyncNote("unsent")).code)
        closer.Dispose()
    End Sub
End Class
