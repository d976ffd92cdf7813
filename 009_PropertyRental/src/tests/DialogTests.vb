Imports NUnit.Framework

''' <summary>
''' The features dialogs beside the editor that opens them, and the editors' feature checks.
''' </summary>
<TestFixture()> Public Class DialogTests

    ''' <summary>
    ''' The building editor is shown on a form before the dialog opens, so its Load has filled its
    ''' include lists. Adding "Pool" in frmPropertyIncludes must then appear in the dialog's list
    ''' and in both of the editor's check lists, and removing it must empty the collection and all
    ''' three lists.
    ''' </summary>
    <Test()> Public Sub BuildingFeatureAddedAndRemovedInItsDialogReachesTheBuildingsLists()
        ' A fresh collection makes "Pool" the first and only item, so index 0 and a count of 0
        ' after removal hold no matter what earlier tests added.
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
        ' The remove button acts on the selected row, so row 0 is selected first.
        dialog.lbIncludes.SelectedIndex = 0
        dialog.cmdRemove.PerformClick()
        Assert.AreEqual(0, g_property_includes.Count)
        ' The three counts are compared as one array, so a single failure shows all of them at
        ' once.
        Assert.AreEqual(New Integer() {0, 0, 0}, New Integer() {dialog.lbIncludes.Items.Count, editor.chkIncluded.Items.Count, editor.chkListNotIncluded.Items.Count})
        dialog.Dispose()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' This is the apartment version of the building test above. "Fridge" is added in
    ''' frmUnitIncludes and must reach ctlUnit's two check lists, and removing it must empty
    ''' g_unit_includes and every list.
    ''' </summary>
    <Test()> Public Sub ApartmentFeatureAddedAndRemovedInItsDialogReachesTheApartmentsLists()
        ' Replacing the global collection keeps earlier tests' features out of row 0.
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

    ''' <summary>
    ''' A check toggled on the selected row reaches the building, and a feature added in the dialog
    ''' while the building is shown leaves its checks in place when a field is typed next.
    ''' </summary>
    <Test()> Public Sub BuildingFeatureChecksAreKeptWhenToggledAndWhenTheDialogAddsOne()
        ' Two features make "Pool" row 0 and "Gym" row 1 in both of the editor's lists, which the
        ' indexes below rely on.
        g_property_includes = New CPropertyIncludesCollection
        g_property_includes.AddInclude("Pool")
        g_property_includes.AddInclude("Gym")
        Dim frm As New Form
        Dim editor As New ctlProperty
        frm.Controls.Add(editor)
        frm.Show()
        ' The rows are the include objects themselves, so their ids are what the building's
        ' feature lists store.
        Dim pool As CPropertyIncludesCollection.CPropertyInclude = editor.chkIncluded.Items(0)
        Dim gym As CPropertyIncludesCollection.CPropertyInclude = editor.chkIncluded.Items(1)
        Dim building As New CPropertyCollection.CProperty
        building.included_features.Add(pool.id)
        editor.the_property = building
        ' The not-included check is made on the selected row, which is the case the summary
        ' describes.
        editor.chkListNotIncluded.SelectedIndex = 1
        editor.chkListNotIncluded.SetItemChecked(1, True)
        ' DoEvents lets pending messages from the check be handled before the dialog changes the
        ' lists.
        Application.DoEvents()
        Dim dialog As New frmPropertyIncludes
        dialog.Show()
        dialog.txtName.Text = "Lift"
        ' Adding "Lift" rebuilds the editor's lists while the building is shown. The field typed
        ' next must not write those lists back over the building: "Pool" must stay included and
        ' "Gym" must stay not included.
        dialog.cmdAdd.PerformClick()
        editor.txtDetails.Text = "Quiet street"
        Assert.IsTrue(building.CheckIncluded(pool.id))
        Assert.IsTrue(building.CheckNotIncluded(gym.id))
        dialog.Dispose()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' The apartment version of the test above uses "Fridge" in row 0, "Stove" in row 1 and "Oven"
    ''' as the feature added in the dialog. Typing a price after the add must leave both checks on
    ''' the apartment.
    ''' </summary>
    <Test()> Public Sub ApartmentFeatureChecksAreKeptWhenToggledAndWhenTheDialogAddsOne()
        g_unit_includes = New CUnitIncludesCollection
        g_unit_includes.AddInclude("Fridge")
        g_unit_includes.AddInclude("Stove")
        Dim frm As New Form
        Dim editor As New ctlUnit
        frm.Controls.Add(editor)
        frm.Show()
        Dim fridge As CUnitIncludesCollection.CUnitInclude = editor.chkIncluded.Items(0)
        Dim stove As CUnitIncludesCollection.CUnitInclude = editor.chkIncluded.Items(1)
        Dim apartment As New CUnitCollection.CUnit
        apartment.included_features.Add(fridge.id)
        editor.unit = apartment
        editor.chkListNotIncluded.SelectedIndex = 1
        editor.chkListNotIncluded.SetItemChecked(1, True)
        Application.DoEvents()
        Dim dialog As New frmUnitIncludes
        dialog.Show()
        dialog.txtName.Text = "Oven"
        dialog.cmdAdd.PerformClick()
        editor.txtPrice.Text = "900"
        Assert.IsTrue(apartment.CheckIncluded(fridge.id))
        Assert.IsTrue(apartment.CheckNotIncluded(stove.id))
        dialog.Dispose()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' No apartment is assigned and the editor is never shown, so the title change has no unit to
    ''' write to. The test only requires that no exception is thrown.
    ''' </summary>
    <Test()> Public Sub ApartmentTitleTypedBeforeAnApartmentIsShownIsIgnored()
        Dim editor As New ctlUnit
        Assert.DoesNotThrow(Sub() editor.txtTitle.Text = "1A")
        editor.Dispose()
    End Sub
End Class
