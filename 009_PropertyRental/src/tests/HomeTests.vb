Imports NUnit.Framework

<TestFixture()> Public Class HomeTests
    Private m_form As Form
    Private m_home As ctlHome

    <OneTimeSetUp()> Public Sub ShowHome()
        m_form = New Form
        m_form.Size = New Size(900, 500)
        m_home = New ctlHome
        m_home.Dock = DockStyle.Fill
        m_form.Controls.Add(m_home)
        m_form.Show()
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
    End Sub

    <Test()> Public Sub LocationEditedComesBackAfterSaveAndLoad()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "data"))
        g_this_plugin_app_path = folder & "\"
        Dim l As New CLocationCollection.CLocation
        l.name = "New Town/City"
        g_locations.Add(l)
        SelectInTree(l.id)

        m_home.txtName.Text = "Halifax"
        m_home.txtDescription.Text = "A deep water port."
        SetCombo(m_home.cmbCountry, 1)
        SetCombo(m_home.cmbState, 52)
        SaveData()
        LoadData()

        Dim loaded As CLocationCollection.CLocation = g_locations.GetFromID(l.id)
        Assert.AreNotSame(l, loaded)
        Assert.AreEqual(New String() {"Halifax", "A deep water port.", "1", "52"}, New String() {loaded.name, loaded.description, loaded.country, loaded.state})
    End Sub
End Class
