Imports NUnit.Framework

''' <summary>
''' The features dialogs beside the editor that opens them.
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
End Class
