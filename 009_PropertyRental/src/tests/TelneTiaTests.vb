' Tests PropertyRental's calls to TelneTia and the site host through its real windows. Each test
' gets a fresh plug-in folder and a TelneTiaServer on a loopback port, with g_telnetia and
' g_solmefen both pointed at it. ChooseName and PostListing fill in a form and press its button
' inside MessageBoxes.Answering, which closes each message box that shows and returns the text of
' the last one. The tests therefore assert on what the user would have read. Answering polls with
' a WinForms timer, which ticks only while the action runs a message loop on the same thread, as a
' modal message box does.
Imports NUnit.Framework

''' <summary>
''' PropertyRental's calls to TelneTia and the site host, made against the stand-in
''' (stubs/TelneTia) started here on a free port, with the plug-in's folder in a new temporary one.
''' </summary>
<TestFixture()> Public Class TelneTiaTests
    Private m_server As TelneTia.TelneTiaServer
    Private m_store As String

    <SetUp()> Public Sub StartStandIn()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "PropertyRental/data"))
        ' Later code appends "data\..." to this path by concatenation, so it ends in a backslash
        ' and matches the folder created above.
        g_this_plugin_app_path = folder & "\PropertyRental\"
        m_store = IO.Path.Combine(folder, "store")
        ' Port 0 makes the system pick a free port. The listener is stopped once the port is read,
        ' so TelneTiaServer can bind to it.
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        m_server = New TelneTia.TelneTiaServer(port, m_store)
        m_server.Start()
        ' Both globals name the same server, so a file uploaded through g_telnetia can be
        ' downloaded from g_solmefen.
        g_telnetia = "http://127.0.0.1:" & port
        g_solmefen = g_telnetia
    End Sub

    <TearDown()> Public Sub StopStandIn()
        m_server.Stop()
    End Sub

    ''' <summary>The first-run window as its user works it: types the name, presses the button.</summary>
    Private Function ChooseName(ByVal name As String) As String
        Dim frm As New frmChooseWebsite
        frm.Show()
        frm.txtWebSiteName.Text = name
        ' An accepted name shows no box, so the result is "" on success and the refusal text
        ' otherwise.
        ChooseName = MessageBoxes.Answering(AddressOf frm.cmdSetName.PerformClick)
        frm.Dispose()
    End Function

    <Test()> Public Sub WebsiteNameIsTakenOnceThenRefused()
        Assert.AreEqual("", ChooseName("Miller"))
        Assert.AreEqual("Miller", g_common.title)
        StringAssert.Contains("<TITLE>Miller</TITLE>", IO.File.ReadAllText(g_this_plugin_app_path & "data\COMMON.data"))
        ' The title is cleared so the second try starts unnamed; the refusal must leave it empty.
        g_common.title = ""
        Assert.AreEqual("Invalid name, Please choose a different one.", ChooseName("Miller"))
        Assert.AreEqual("", g_common.title)
    End Sub

    ''' <summary>An empty reply (a listener in front of the stand-in), then no server at all.</summary>
    <Test()> Public Sub NoNameIsTakenWithoutAnAnswer()
        Dim empty As New Net.HttpListener
        empty.Prefixes.Add(g_telnetia & "/TelneTia/")
        empty.Start()
        ' BeginGetContext is called once, so only the first request is answered, and it gets an
        ' empty response.
        empty.BeginGetContext(Sub(r) empty.EndGetContext(r).Response.Close(), Nothing)
        Assert.AreEqual("Invalid name, Please choose a different one.", ChooseName("Miller"))
        empty.Stop()
        ' With the server stopped the request fails outright. Neither failure may write
        ' COMMON.data.
        m_server.Stop()
        Assert.AreEqual("Invalid name, Please choose a different one.", ChooseName("Miller"))
        Assert.IsFalse(IO.File.Exists(g_this_plugin_app_path & "data\COMMON.data"))
    End Sub

    <Test()> Public Sub UploadedFileReachesTheSite()
        ChooseName("Jones")
        IO.File.WriteAllText(g_this_plugin_app_path & "data\index.html", "<HTML>Jones Rentals</HTML>")
        ' CSendFiles takes the upload address, the site name that ChooseName just set and an
        ' upload code.
        Dim files As New CSendFiles(g_telnetia & "/TelneTia/SendUnitData.aspx", g_common.title, "UPLOAD-CODE-PLACEHOLDER")
        files.AddFile(g_this_plugin_app_path & "data\index.html", "DATA")
        Assert.AreEqual(CalleVo.RESULTS.RESULT_CODES.RES_OK, files.SendFiles().code)
        ' The file uploaded as DATA must be served back under the site's name from g_solmefen.
        Assert.AreEqual("<HTML>Jones Rentals</HTML>", New Net.WebClient().DownloadString(g_solmefen & "/Jones/"))
    End Sub

    <Test()> Public Sub UploadRefusedByTheServiceIsAFailure()
        IO.File.WriteAllText(g_this_plugin_app_path & "data\index.html", "<HTML></HTML>")
        ' "Nobody" was never chosen as a name, so SendFiles must report
        ' RESULT_CODE_WEBSERVICE_FAILED rather than RES_OK.
        Dim files As New CSendFiles(g_telnetia & "/TelneTia/SendUnitData.aspx", "Nobody", "UPLOAD-CODE-PLACEHOLDER")
        files.AddFile(g_this_plugin_app_path & "data\index.html", "DATA")
        Assert.AreEqual(CalleVo.RESULTS.RESULT_CODES.RESULT_CODE_WEBSERVICE_FAILED, files.SendFiles().code)
    End Sub

    ''' <summary>Opens the TelneTia window on an apartment, ticks it for listing, types its description, presses Save.</summary>
    Private Function PostListing() As String
        ' g_units is emptied so the window lists only this apartment, which makes
        ' panUnits.Controls(0) its ucTelneTia row.
        g_units.Clear()
        Dim unit As New CUnitCollection.CUnit
        unit.name = "Flat 1"
        unit.active = True
        g_units.Add(unit)
        Dim frm As New frmTelneTia
        frm.Show()
        CType(frm.panUnits.Controls(0), ucTelneTia).chkActive.Checked = True
        CType(frm.panUnits.Controls(0), ucTelneTia).txtDescription.Text = "Pets OK."
        PostListing = MessageBoxes.Answering(AddressOf frm.cmdSave.PerformClick)
        frm.Dispose()
    End Function

    <Test()> Public Sub ListingIsPostedToTelneTia()
        ChooseName("Lake")
        Assert.AreEqual("The data has been posted successfully to TelneTia.com", PostListing())
        ' The server keeps each site's listings in telnetia/<site name>/APARTMENTS.xml under
        ' m_store.
        StringAssert.Contains("Flat 1", IO.File.ReadAllText(IO.Path.Combine(m_store, "telnetia/Lake/APARTMENTS.xml")))
        StringAssert.Contains("Pets OK.", IO.File.ReadAllText(IO.Path.Combine(m_store, "telnetia/Lake/APARTMENTS.xml")))
    End Sub

    <Test()> Public Sub ListingRefusedShowsTheServiceDetails()
        ' The title is set directly, skipping ChooseName, so the service has no such user. The
        ' expected text includes the service's own details.
        g_common.title = "Nobody"
        Assert.AreEqual("There was a network problem sending data to TelneTia.com. There is no user ""Nobody"".", PostListing())
    End Sub

    ''' <summary>Build site as its user runs it, with the site host away: the window must not say DONE.</summary>
    <Test()> Public Sub BuildSiteWithTheHostAwayShowsTheFailure()
        IO.Directory.CreateDirectory(g_this_plugin_app_path & "data\images")
        IO.Directory.CreateDirectory(g_this_plugin_app_path & "data\Includes")
        IO.File.WriteAllText(g_this_plugin_app_path & "data\index.html", "<HTML></HTML>")
        ' The server is stopped before the form opens, so the upload has nowhere to go.
        m_server.Stop()
        Dim frm As New frmBuildSite
        frm.Show()
        ' The loop pumps messages until the form turns tmrStart off; txtDetails is read only after
        ' that.
        Do While frm.tmrStart.Enabled
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        StringAssert.Contains("FAILED: ", frm.txtDetails.Text)
        StringAssert.DoesNotContain("DONE!", frm.txtDetails.Text)
        frm.Dispose()
    End Sub
End Class

''' <summary>
''' For tests: runs an action that may show message boxes, closing each as it shows (Mono's
''' MessageBoxForm keeps its text in msgbox_text); returns the last one's text, "" when none showed.
''' </summary>
Public Module MessageBoxes
    Public Function Answering(ByVal action As Action) As String
        Dim said As String = ""
        ' The tick runs on the UI thread every 100 ms.
        Dim timer As New System.Windows.Forms.Timer
        timer.Interval = 100
        AddHandler timer.Tick, Sub()
                                   ' ToArray copies OpenForms first, because closing a form
                                   ' changes that collection while it is being walked.
                                   For Each frm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If frm.GetType().Name = "MessageBoxForm" Then
                                           said = CStr(frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm))
                                           frm.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        action()
        ' Disposing the timer after the action stops it from closing boxes that appear later.
        timer.Dispose()
        Return said
    End Function
End Module
