Imports NUnit.Framework

<TestFixture()> Public Class MainFormTests
    Private m_folder As String

    ''' <summary>
    ''' The main window as startupmain opens it, over saved data titled Miller whose news is "Pool
    ''' opens in May": its Load shows the splash, answered with Open by a timer.
    ''' </summary>
    Private Function ShowMain() As MainForm
        m_folder = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(IO.Path.Combine(m_folder, "data"))
        PropertyRental.Common.g_this_plugin_app_path = m_folder & "\"
        PropertyRental.Common.g_exit_app = False
        PropertyRental.Common.g_common.title = "Miller"
        PropertyRental.Common.g_news.details = "Pool opens in May"
        PropertyRental.Common.SaveData()
        PropertyRental.Common.g_news.details = ""
        Dim open As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler open.Tick, Sub()
                                  For Each frm As System.Windows.Forms.Form In Application.OpenForms
                                      If TypeOf frm Is PropertyRental.frmSplash Then CType(frm.Controls.Find("cmdStart", True)(0), System.Windows.Forms.Button).PerformClick() : Exit For
                                  Next
                              End Sub
        open.Start()
        ShowMain = New MainForm
        ShowMain.Show()
        open.Dispose()
    End Function

    ''' <summary>Open loads the saved data and keeps the program open; an edit is saved on closing.</summary>
    <Test()> Public Sub OpenLoadsTheDataAndClosingSavesTheChanges()
        Dim main As MainForm = ShowMain()
        Assert.AreEqual("Pool opens in May", PropertyRental.Common.g_news.details)
        Assert.IsTrue(main.Visible)
        PropertyRental.Common.g_news.details = "Pool closes in October"
        main.Close()
        StringAssert.Contains("Pool closes in October", IO.File.ReadAllText(m_folder & "/data/NEWS.data"))
    End Sub

    ''' <summary>
    ''' The buy-it picture clicked and the site's address double-clicked each open their address in
    ''' the browser, here the stand-in in stubs/browser, which records them.
    ''' </summary>
    <Test()> Public Sub BuyItAndAddressOpenInTheBrowser()
        Dim main As MainForm = ShowMain()
        Dim log As String = IO.Path.Combine(m_folder, "browser.log")
        Dim browser As String = IO.Path.GetFullPath(IO.Path.Combine(IO.Path.GetDirectoryName(GetType(MainForm).Assembly.Location), "../stubs/browser"))
        Environment.SetEnvironmentVariable("NOBRAINER_BROWSER_LOG", log)
        Environment.SetEnvironmentVariable("PATH", browser & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Dim raise As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(System.Windows.Forms.Control).GetMethod("OnClick", raise).Invoke(main.picBuyIt, New Object() {EventArgs.Empty})
        GetType(System.Windows.Forms.Control).GetMethod("OnDoubleClick", raise).Invoke(main.txtURL, New Object() {EventArgs.Empty})
        Dim waited As Stopwatch = Stopwatch.StartNew()
        Do Until (IO.File.Exists(log) AndAlso IO.File.ReadAllLines(log).Length = 2) Or waited.ElapsedMilliseconds > 10000
            Threading.Thread.Sleep(100)
        Loop
        CollectionAssert.AreEquivalent(New String() {PropertyRental.Common.g_buy_url & "?USERNAME=Miller", PropertyRental.Common.g_solmefen & "/Miller"}, IO.File.ReadAllLines(log))
        main.Close()
    End Sub
End Class
