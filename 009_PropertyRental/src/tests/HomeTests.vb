Imports NUnit.Framework

''' <summary>
''' One form and one ctlHome serve every test in the fixture. Items added to the global collections
''' by one test stay there and stay in the tree for the tests that follow.
''' </summary>
<TestFixture()> Public Class HomeTests
    Private m_form As Form
    Private m_home As ctlHome
    ''' <summary>
    ''' ShowDialog blocks the test until the question closes. This Windows Forms timer ticks on the
    ''' modal loop, so AnswerYes can answer from inside it.
    ''' </summary>
    Private WithEvents m_answer As New Timer With {.Interval = 200}

    <OneTimeSetUp()> Public Sub ShowHome()
        m_form = New Form
        m_form.Size = New Size(900, 500)
        m_home = New ctlHome
        m_home.Dock = DockStyle.Fill
        m_form.Controls.Add(m_home)
        m_form.Show()
        ' DoEvents lets ctlHome_Load fill cmbCountry before any test selects a location.
        Application.DoEvents()
    End Sub

    <OneTimeTearDown()> Public Sub HideHome()
        m_form.Hide()
    End Sub

    ''' <summary>
    ''' Selects the item in the tree as ctlTree does after adding one, which raises ItemSelected.
    ''' </summary>
    Private Sub SelectInTree(ByVal id As Integer)
        m_home.CtlTree1.SetSelected(m_home.CtlTree1.tvView, id)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Answers Yes to the tree's delete question, as its user would.
    ''' </summary>
    Private Sub AnswerYes(ByVal sender As Object, ByVal e As EventArgs) Handles m_answer.Tick
        ' Setting DialogResult on the modal form closes it and makes its ShowDialog return Yes.
        ' The handler leaves after the first modal form, so one question is answered per tick.
        For Each f As Form In Application.OpenForms
            If f.Modal Then
                f.DialogResult = DialogResult.Yes
                Exit Sub
            End If
        Next
    End Sub

    <Test()> Public Sub TreeSelectionShowsThatItemsEditor()
        Dim l As New CLocationCollection.CLocation
        l.name = "North"
        g_locations.Add(l)
        Dim p As New CPropertyCollection.CProperty
        p.name = "Elm"
        g_properties.Add(p)
        l.AddProperty(p.id)
        Dim u As New CUnitCollection.CUnit
        u.name = "1A"
        g_units.Add(u)
        p.AddUnit(u.id)

        SelectInTree(l.id)
        Assert.IsTrue(m_home.pnlLocation.Visible)
        Assert.AreEqual("North", m_home.txtName.Text)
        SelectInTree(p.id)
        Assert.IsFalse(m_home.pnlLocation.Visible)
        Assert.IsTrue(m_home.CtlProperty1.Visible)
        Assert.AreSame(p, m_home.CtlProperty1.the_property)
        SelectInTree(u.id)
        Assert.IsFalse(m_home.CtlProperty1.Visible)
        Assert.IsTrue(m_home.CtlUnit1.Visible)
        Assert.AreSame(u, m_home.CtlUnit1.unit)

        ' Deleting raises ItemSelected with NONE first, which leaves no editor shown.
        m_answer.Start()
        ' OnClick is protected, so it is called through reflection to act as a click on the delete
        ' picture. The unit is selected at this point, so the unit is what gets deleted.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(m_home.CtlTree1.picDelete, New Object() {EventArgs.Empty})
        m_answer.Stop()
        ' The deleted id must no longer be found in g_units.
        Assert.IsNull(g_units.GetFromID(u.id))
        Assert.IsFalse(m_home.CtlUnit1.Visible)
    End Sub

    ''' <summary>
    ''' Selects an item, deletes it answering Yes, then clicks an add button; returns what add says.
    ''' </summary>
    Private Function AddAfterDeleting(ByVal id As Integer, ByVal add As PictureBox) As String
        Dim click As Reflection.MethodInfo = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        SelectInTree(id)
        m_answer.Start()
        click.Invoke(m_home.CtlTree1.picDelete, New Object() {EventArgs.Empty})
        m_answer.Stop()
        ' After the delete leaves nothing selected, the add click must show a message rather than
        ' add an item. That message text is what is returned.
        Return MessageBoxes.Answering(Sub() click.Invoke(add, New Object() {EventArgs.Empty}))
    End Function

    <Test()> Public Sub AddingUnderADeletedItemAsksForASelection()
        Dim l As New CLocationCollection.CLocation
        g_locations.Add(l)
        Dim p As New CPropertyCollection.CProperty
        g_properties.Add(p)
        l.AddProperty(p.id)
        g_common.seats = g_units.Count + 1

        ' The building is deleted first, while the location still exists, and adding an apartment
        ' must ask for a property. The location is deleted next, and adding a building must ask
        ' for a location.
        Assert.AreEqual("You must first select a property", AddAfterDeleting(p.id, m_home.CtlTree1.picAddUnit))
        Assert.AreEqual("You must first select a Location", AddAfterDeleting(l.id, m_home.CtlTree1.picAddProperty))
    End Sub

    <Test()> Public Sub LocationEditedInItsEditorReachesTheLocation()
        Dim l As New CLocationCollection.CLocation
        l.name = "New Town/City"
        g_locations.Add(l)
        SelectInTree(l.id)

        ' The name is typed only after SelectInTree has loaded the location, because
        ' m_setting_data is False by then and each change reaches the location.
        m_home.txtName.Text = "Halifax"
        m_home.txtDescription.Text = "A deep water port."
        ' Selecting country 1 fills cmbState through the country's change handler, so state 52 can
        ' be selected only after it.
        SetCombo(m_home.cmbCountry, 1)
        SetCombo(m_home.cmbState, 52)

        ' CollectData stores the country and state as id text, which is why the expected values
        ' are "1" and "52".
        Assert.AreEqual(New String() {"Halifax", "A deep water port.", "1", "52"}, New String() {l.name, l.description, l.country, l.state})
    End Sub
End Class
