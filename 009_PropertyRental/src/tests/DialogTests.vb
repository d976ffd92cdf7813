Imports NUnit.Framework

''' <summary>
''' The features dialogs beside the editor that opens them, and the splash window's buttons.
''' </summary>
<TestFixture()> Public Class DialogTests

    <Test()> Public Sub BuildingFeatureAddedAndRemovedInItsDialogReachesTheBuildingsLists()
        g_property_includes = New CPropertyIncludesCollection
        Dim frm As New Form
        Dim editor As New ctlProperty
        frm.Controls.Add(editor)
        frm.Show()
        Dim dialog As New frmPropertyIncludes
        dialog.Show()
        dialog.txtName.Text = "Pool"
        dialog.cmdAdd.PerformClick()
        Assert.AreEqual("Pool", dialog.lbIncludes.Items(0).ToString())
        Assert.AreEqual("Pool", editor.chkIncluded.Items(0).ToString())
        Assert.AreEqual("Pool", editor.chkListNotIncluded.Items(0).ToString())
        dialog.lbIncludes.SelectedIndex = 0
        dialog.cmdRemove.PerformClick()
        Assert.AreEqual(0, g_property_includes.Count)
        Assert.AreEqual(New Integer() {0, 0, 0}, New Integer() {dialog.lbIncludes.Items.Count, editor.chkIncluded.Items.Count, editor.chkListNotIncluded.Items.Count})
        dialog.Dispose()
        frm.Dispose()
    End Sub

    <Test()> Public Sub ApartmentFeatureAddedAndRemovedInItsDialogReachesTheApartmentsLists()
        g_unit_includes = New CUnitIncludesCollection
        Dim frm As New Form
        Dim editor As New ctlUnit
        frm.Controls.Add(editor)
        frm.Show()
        Dim dialog As New frmUnitIncludes
        dialog.Show()
        dialog.txtName.Text = "Fridge"
        dialog.cmdAdd.PerformClick()
        Assert.AreEqual("Fridge", dialog.lbIncludes.Items(0).ToString())
        Assert.AreEqual("Fridge", editor.chkIncluded.Items(0).ToString())
        Assert.AreEqual("Fridge", editor.chkListNotIncluded.Items(0).ToString())
        dialog.lbIncludes.SelectedIndex = 0
        dialog.cmdRemove.PerformClick()
        Assert.AreEqual(0, g_unit_includes.Count)
        Assert.AreEqual(New Integer() {0, 0, 0}, New Integer() {dialog.lbIncludes.Items.Count, editor.chkIncluded.Items.Count, editor.chkListNotIncluded.Items.Count})
        dialog.Dispose()
        frm.Dispose()
    End Sub

    <Test()> Public Sub SplashOpenLoadsTheSavedDataAndKeepsTheProgramOpen()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "data"))
        g_this_plugin_app_path = folder & "\"
        g_news.details = "Pool opens in May"
        SaveData()
        g_news.details = ""
        Dim main As New Form
        main.Show()
        Dim splash As New frmSplash
        splash.Show()
        splash.cmdStart.PerformClick()
        Assert.AreEqual("Pool opens in May", g_news.details)
        Assert.IsTrue(splash.IsDisposed)
        Assert.IsFalse(main.IsDisposed)
        main.Dispose()
    End Sub

    ''' <summary>Exit marks the program as ending and closes its windows, the main window too.</summary>
    <Test()> Public Sub SplashExitClosesTheProgramsWindows()
        Dim main As New Form
        main.Show()
        Dim splash As New frmSplash
        splash.Show()
        splash.cmdExit.PerformClick()
        Assert.IsTrue(g_exit_app)
        Assert.IsTrue(main.IsDisposed)
        Assert.IsTrue(splash.IsDisposed)
        g_exit_app = False
    End Sub
End Class
