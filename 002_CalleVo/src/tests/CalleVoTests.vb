Imports NUnit.Framework
Imports CalleVo.RESULTS

<TestFixture()> Public Class CalleVoTests
    Private m_folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())

    <OneTimeSetUp()> Public Sub MakeFolder()
        IO.Directory.CreateDirectory(m_folder)
    End Sub

    <OneTimeTearDown()> Public Sub DropFolder()
        IO.Directory.Delete(m_folder, True)
    End Sub

    ''' <summary>
    ''' A page saved, a line appended, and the file read back as text (not only ASCII) and as
    ''' bytes; a missing file reads as "" with the reason in result2.
    ''' </summary>
    <Test()> Public Sub SaveAppendAndLoadAFile()
        Dim file As String = IO.Path.Combine(m_folder, "index.html")
        Dim details As String = ""
        Assert.AreEqual(RESULT_CODES.RES_OK, FileLib.SaveDataFile(file, "<p>caf" & ChrW(233)).code)
        Assert.AreEqual(RESULT_CODES.RES_OK, FileLib.AppendBinFile(file, "</p>").code)
        Assert.AreEqual("<p>caf" & ChrW(233) & vbCrLf & "</p>" & vbCrLf, FileLib.LoadDataFile(file, details))
        Assert.AreEqual(IO.File.ReadAllBytes(file), FileLib.LoadBinaryFile(file))
        Assert.AreEqual("", FileLib.LoadDataFile(IO.Path.Combine(m_folder, "missing.template"), details))
        Assert.IsNotEmpty(details)
    End Sub

    ''' <summary>
    ''' CopyFiles copies a folder with its subfolders into a place that does not exist yet.
    ''' </summary>
    <Test()> Public Sub CopyFilesCopiesATree()
        Dim source As String = IO.Path.Combine(m_folder, "site"), target As String = IO.Path.Combine(m_folder, "upload")
        IO.Directory.CreateDirectory(IO.Path.Combine(source, "images"))
        IO.File.WriteAllText(IO.Path.Combine(source, "index.html"), "home")
        IO.File.WriteAllText(IO.Path.Combine(source, "images", "1.jpg"), "jpeg")
        FileLib.CopyFiles(source, target)
        Assert.AreEqual("home", IO.File.ReadAllText(IO.Path.Combine(target, "index.html")))
        Assert.AreEqual("jpeg", IO.File.ReadAllText(IO.Path.Combine(target, "images", "1.jpg")))
    End Sub
End Class
