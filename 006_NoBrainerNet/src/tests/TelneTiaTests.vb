Imports NUnit.Framework

''' <summary>
''' NoBrainerNet's version check against the TelneTia stand-in (stubs/TelneTia) started here on a
''' free port; the program's folder is a new temporary one holding version.xml (version 3).
''' </summary>
<TestFixture()> Public Class TelneTiaTests
    Private m_server As TelneTia.TelneTiaServer
    Private m_folder As String
    Private Const VERSION_XML As String = "<?xml version=""1.0"" encoding=""UTF-8"" ?><VERSION><MAIN><VERSION>{0}</VERSION></MAIN></VERSION>"

    <SetUp()> Public Sub StartStandIn()
        m_folder = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(IO.Path.Combine(m_folder, "PropertyRental/data"))
        IO.File.WriteAllText(IO.Path.Combine(m_folder, "version.xml"), String.Format(VERSION_XML, 3))
        m_app_path = m_folder & "\"
        PropertyRental.Common.g_this_plugin_app_path = m_folder & "\PropertyRental\"
        PropertyRental.Common.g_common.title = "Miller"
        PropertyRental.Common.g_common.Save(m_folder & "\PropertyRental\data\COMMON.data")
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        m_server = New TelneTia.TelneTiaServer(port, IO.Path.Combine(m_folder, "store"))
        m_server.Start()
        PropertyRental.Common.g_telnetia = "http://127.0.0.1:" & port
    End Sub

    <TearDown()> Public Sub StopStandIn()
        m_server.Stop()
    End Sub

    Private Function CheckVersion() As String
        Return PropertyRental.MessageBoxes.Answering(AddressOf New frmCheckVersion().CheckForUpgrade)
    End Function

    <Test()> Public Sub VersionCheckGivesTheSeatsPaidFor()
        PropertyRental.Common.g_common.seats = 5
        Assert.AreEqual("", CheckVersion())
        Assert.AreEqual(0, PropertyRental.Common.g_common.seats)
    End Sub

    ''' <summary>The window as startupmain shows it, checking on its timer: the message, then it closes.</summary>
    <Test()> Public Sub ServerAwayGivesTheDemoMessageAndGoesOn()
        m_server.Stop()
        Dim frm As New frmCheckVersion
        Dim waited As Stopwatch = Stopwatch.StartNew()
        Assert.AreEqual("Error. Cannot connect to the NoBrainerServer. This version will now run as a demo version until it can connect.", PropertyRental.MessageBoxes.Answering(
            Sub()
                frm.Show()
                Do While frm.Visible And waited.ElapsedMilliseconds < 10000
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                Loop
            End Sub))
        Assert.IsFalse(frm.Visible)
    End Sub

    ''' <summary>
    ''' The whole program, run from its own copy in the test folder, pointed at the stand-in by its
    ''' config file; standard error is kept.
    ''' </summary>
    Private Function StartProgram() As Process
        Dim bin As String = IO.Path.GetDirectoryName(GetType(MainForm).Assembly.Location)
        For Each file As String In IO.Directory.GetFiles(bin, "*.dll")
            IO.File.Copy(file, IO.Path.Combine(m_folder, IO.Path.GetFileName(file)))
        Next
        IO.File.Copy(IO.Path.Combine(bin, "NoBrainerNet.exe"), IO.Path.Combine(m_folder, "NoBrainerNet.exe"))
        Dim config As String = IO.File.ReadAllText(IO.Path.Combine(bin, "NoBrainerNet.exe.config"))
        IO.File.WriteAllText(IO.Path.Combine(m_folder, "NoBrainerNet.exe.config"), Text.RegularExpressions.Regex.Replace(config, """g_telnetia"" value=""[^""]*""", """g_telnetia"" value=""" & PropertyRental.Common.g_telnetia & """"))
        Dim start As New ProcessStartInfo("mono", """" & IO.Path.Combine(m_folder, "NoBrainerNet.exe") & """")
        start.WorkingDirectory = m_folder
        start.UseShellExecute = False
        start.RedirectStandardError = True
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(start)
    End Function

    ''' <summary>A newer version held is downloaded and run, and the program ends.</summary>
    <Test()> Public Sub NewerVersionIsDownloadedAndRun()
        Dim upgrades As String = IO.Path.Combine(m_folder, "store/upgrades")
        IO.Directory.CreateDirectory(upgrades)
        IO.File.Copy(GetType(TelneTia.TelneTiaServer).Assembly.Location, IO.Path.Combine(upgrades, "UpgradeNoBrainer.exe"))
        IO.File.WriteAllText(IO.Path.Combine(upgrades, "version.xml"), String.Format(VERSION_XML, 4))
        Dim program As Process = StartProgram()
        Dim ended As Boolean = program.WaitForExit(60000)
        If Not ended Then program.Kill()
        Assert.IsTrue(ended)
        Assert.AreEqual(0, program.ExitCode)
        FileAssert.AreEqual(IO.Path.Combine(upgrades, "UpgradeNoBrainer.exe"), IO.Path.Combine(m_folder, "UpgradeNoBrainer.exe"))
    End Sub

    ''' <summary>The upgrade's download failing (the server away) closes the download window.</summary>
    <Test()> Public Sub FailedUpgradeDownloadClosesItsWindow()
        m_server.Stop()
        Dim frm As New frmAutoUpgrade
        Dim watchdog As New System.Windows.Forms.Timer With {.Interval = 10000}
        AddHandler watchdog.Tick, Sub() frm.Close()
        watchdog.Start()
        Dim waited As Stopwatch = Stopwatch.StartNew()
        frm.Start()
        frm.ShowDialog()
        watchdog.Dispose()
        Assert.Less(waited.ElapsedMilliseconds, 10000)
    End Sub

    ''' <summary>
    ''' On a first run, "Exit Program" clicked on the splash as its user does (xdotool on the
    ''' display) ends the program: no website-name window, no exception, exit code 0.
    ''' </summary>
    <Test()> Public Sub SplashExitEndsTheProgram()
        IO.File.Delete(m_folder & "/PropertyRental/data/COMMON.data")
        Dim program As Process = StartProgram()
        ClickWhenShown("^Exit Program$")
        Dim ended As Boolean = program.WaitForExit(30000)
        If Not ended Then program.Kill()
        Assert.IsTrue(ended)
        Assert.AreEqual(0, program.ExitCode)
        ' Mono's X11 layer now and then warns that it could not set the X locale modifiers; that line is Mono's, not the program's.
        Assert.AreEqual("", program.StandardError.ReadToEnd().Replace("Could not set X locale modifiers" & vbLf, ""))
    End Sub

    ''' <summary>
    ''' On a first run over saved data, Open reads the feature lists again, which counts as a
    ''' change; "Exit" on the website-name window then saves, as closing the window does, and ends.
    ''' </summary>
    <Test()> Public Sub WebsiteNameExitSavesTheChanges()
        PropertyRental.Common.SaveData()
        IO.File.Delete(m_folder & "/PropertyRental/data/COMMON.data")
        Dim news As String = m_folder & "/PropertyRental/data/NEWS.data"
        IO.File.SetLastWriteTimeUtc(news, New Date(2000, 1, 1))
        Dim program As Process = StartProgram()
        ClickWhenShown("^Open!$")
        ClickWhenShown("^Exit$")
        Dim ended As Boolean = program.WaitForExit(30000)
        If Not ended Then program.Kill()
        Assert.IsTrue(ended)
        Assert.AreEqual(0, program.ExitCode)
        Assert.Greater(IO.File.GetLastWriteTimeUtc(news), New Date(2000, 1, 1))
    End Sub

    ''' <summary>Clicks the first visible window whose name matches (a regex) once it shows, as its user does (xdotool).</summary>
    Private Sub ClickWhenShown(ByVal name As String)
        Dim window As String = Nothing
        Dim waited As Stopwatch = Stopwatch.StartNew()
        Do While window Is Nothing And waited.ElapsedMilliseconds < 60000
            Threading.Thread.Sleep(500)
            Dim search As New ProcessStartInfo("xdotool", "search --onlyvisible --name """ & name & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
            window = Process.Start(search).StandardOutput.ReadLine()
        Loop
        Process.Start("xdotool", "mousemove --window " & window & " 5 5 click 1").WaitForExit()
    End Sub

    <Test()> Public Sub ApartmentsAreHeldToTheSeatsPaidFor()
        m_server.SetSeats("Miller", 1)
        CheckVersion()
        Dim location As New PropertyRental.CLocationCollection.CLocation
        Dim building As New PropertyRental.CPropertyCollection.CProperty
        PropertyRental.Common.g_units.Clear()
        PropertyRental.Common.g_locations.Add(location)
        PropertyRental.Common.g_properties.Add(building)
        location.AddProperty(building.id)
        Dim tree As New PropertyRental.ctlTree
        Dim frm As New System.Windows.Forms.Form
        frm.Controls.Add(tree)
        frm.Show()
        tree.SetSelected(CType(tree.Controls.Find("tvView", True)(0), System.Windows.Forms.TreeView), building.id)
        Dim add_unit As System.Windows.Forms.Control = tree.Controls.Find("picAddUnit", True)(0)
        Dim click As Reflection.MethodInfo = GetType(System.Windows.Forms.Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Assert.AreEqual("", PropertyRental.MessageBoxes.Answering(Sub() click.Invoke(add_unit, New Object() {EventArgs.Empty})))
        Assert.AreEqual("You cannot exceed the maximum number of Apartments that your service agreement allows(1).", PropertyRental.MessageBoxes.Answering(Sub() click.Invoke(add_unit, New Object() {EventArgs.Empty})))
        Assert.AreEqual(1, PropertyRental.Common.g_units.Count)
        frm.Dispose()
    End Sub
End Class
