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
    ''' A save whose writing fails (the disk is full) reports the error and leaves no file open, so
    ''' the next save and append still work.
    ''' </summary>
    <Test()> Public Sub FailedSaveLeavesLaterSavesWorking()
        Dim file As String = IO.Path.Combine(m_folder, "news.html")
        Assert.AreEqual(RESULT_CODES.RES_ERROR, FileLib.SaveDataFile("/dev/full", "<p>").code)
        Assert.AreEqual(RESULT_CODES.RES_OK, FileLib.SaveDataFile(file, "<p>").code)
        Assert.AreEqual(RESULT_CODES.RES_OK, FileLib.AppendBinFile(file, "</p>").code)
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

    ''' <summary>
    ''' StatusForm shows its status line at once and keeps every detail appended after it.
    ''' </summary>
    <Test()> Public Sub StatusFormShowsTextAndDetails()
        Dim status As frmStatusProgress = CommonLibrary.StatusForm("Loading...")
        status.AppendDetails("Images Loaded.")
        status.AppendDetails("Units Loaded.")
        Assert.IsTrue(status.Visible)
        Assert.AreEqual("Loading...", status.lblStatus.Text)
        Assert.AreEqual(New Object() {"Images Loaded.", "Units Loaded."}, status.lstDetails.Items.Cast(Of Object)().ToArray())
        status.Close()
    End Sub

    ''' <summary>
    ''' The help window is clipped to its background when it loads, shows its text, and a click on
    ''' the text closes it.
    ''' </summary>
    <Test()> Public Sub HelpWindowIsClippedAndClosesOnAClick()
        Dim help As New frmHelpWindow
        help.SetHelpText("Add a location first.")
        help.Show()
        System.Windows.Forms.Application.DoEvents()
        Assert.IsNotNull(help.Region)
        Assert.AreEqual("Add a location first.", help.lblHelpText.Text)
        GetType(System.Windows.Forms.Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(help.lblHelpText, New Object() {EventArgs.Empty})
        Assert.IsTrue(help.IsDisposed)
    End Sub
End Class
