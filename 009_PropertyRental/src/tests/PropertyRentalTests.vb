' Tests that drive the tree, splash and news controls on one shown form as a user would, then
' check the global collections. They cover edits and an image coming back through SaveData and
' LoadData, model changes reaching the controls of disabled pages, and a location's removal taking
' its buildings and apartments with it. The controls are built once for the whole fixture. The
' ItemSelected handler stores each selected id, which is how ClickTree reports what a click
' selected. All tests share the g_ globals, so ids and counts carry over from one test to the
' next.
Imports NUnit.Framework

<TestFixture()> Public Class PropertyRentalTests
    Private m_form As Form
    Private m_tree As ctlTree
    Private m_splash As ctlSplash
    Private m_news As ctlNews
    Private m_selected_id As Integer

    <OneTimeSetUp()> Public Sub ShowPanels()
        m_form = New Form
        m_tree = New ctlTree
        m_splash = New ctlSplash
        m_news = New ctlNews
        m_form.Controls.AddRange(New Control() {m_tree, m_splash, m_news})
        ' The handler only stores the id. ClickTree returns whatever was stored last, so a click
        ' that selects nothing returns the previous id.
        AddHandler m_tree.ItemSelected, Sub(t, id) m_selected_id = id
        m_form.Show()
        ' DoEvents lets the newly shown form handle its pending messages before any test clicks
        ' it.
        Application.DoEvents()
    End Sub

    <OneTimeTearDown()> Public Sub HidePanels()
        m_form.Hide()
    End Sub

    ''' <summary>
    ''' Clicks one of the tree's picture buttons as the user does; returns the id the tree then selects.
    ''' </summary>
    Private Function ClickTree(ByVal pic As PictureBox) As Integer
        ' OnClick is protected, so reflection calls it to raise Click as a mouse click would;
        ' PictureBox has no PerformClick.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(pic, New Object() {EventArgs.Empty})
        Application.DoEvents()
        Return m_selected_id
    End Function

    <Test()> Public Sub EditsAndImagesComeBackAfterSaveAndLoad()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "data"))
        ' The trailing backslash matters because paths are built by appending names to this value,
        ' as with "data\COMMON.data" in TelneTiaTests.
        g_this_plugin_app_path = folder & "\"
        Dim photo As String = IO.Path.Combine(folder, "photo.png")
        ' VB needs Call to run a method on a New expression as a statement; the 64 by 48 bitmap
        ' only has to exist as a file.
        Call New Bitmap(64, 48).Save(photo)
        g_common.seats = g_units.Count + 1

        m_splash.txtTitle.Text = "Miller Homes"
        m_news.txtDetails.Text = "New flats in May"
        ' The clicks go location, building, apartment in turn, and the asserts below expect each
        ' new item inside the one added before it.
        Dim location_id As Integer = ClickTree(m_tree.picAddLocation)
        Dim property_id As Integer = ClickTree(m_tree.picAddProperty)
        Dim unit_id As Integer = ClickTree(m_tree.picAddUnit)
        Dim image As New CImageCollection.CImage(photo)
        g_images.Add(image)
        g_properties.GetFromID(property_id).AddImage(image)
        SaveData()
        LoadData()

        Assert.AreEqual("Miller Homes", g_splash.name)
        Assert.AreEqual("New flats in May", g_news.details)
        Assert.Contains(property_id, g_locations.GetFromID(location_id).properties)
        Assert.Contains(unit_id, g_properties.GetFromID(property_id).units)
        Assert.AreEqual("New Apartment", g_units.GetFromID(unit_id).name)
        Assert.AreEqual(320, g_images.GetFromID(image.id).GetImage().Width)
        Assert.AreEqual("photo.png", g_images.GetFromID(image.id).m_name)
    End Sub

    ''' <summary>
    ''' The page boxes are unchecked first, so the later Updated calls must fill the text boxes
    ''' without turning either page back on.
    ''' </summary>
    <Test()> Public Sub LoadedTextLeavesADisabledPageDisabled()
        m_splash.chkPageActive.Checked = False
        m_news.chkPageActive.Checked = False
        g_splash.details = "Flats by the sea"
        g_splash.Updated()
        g_news.details = "Open day in May"
        g_news.Updated()

        Assert.AreEqual("Flats by the sea", m_splash.txtDetails.Text)
        Assert.AreEqual("Open day in May", m_news.txtDetails.Text)
        Assert.AreEqual("FALSE", g_common.GetDataHash()("SPLASH_ENABLED"))
        Assert.AreEqual("FALSE", g_common.GetDataHash()("NEWS_ENABLED"))
    End Sub

    <Test()> Public Sub DeletingALocationTakesItsBuildingsAndTheirApartments()
        Dim location_id As Integer = ClickTree(m_tree.picAddLocation)
        Dim property_id As Integer = ClickTree(m_tree.picAddProperty)
        ' Set again here because g_units may already hold apartments from earlier tests in this
        ' fixture.
        g_common.seats = g_units.Count + 1
        Dim unit_id As Integer = ClickTree(m_tree.picAddUnit)
        ' Only the location is removed; GetFromID must then return Nothing for both the building
        ' and the apartment.
        g_locations.Remove(location_id)

        Assert.IsNull(g_properties.GetFromID(property_id))
        Assert.IsNull(g_units.GetFromID(unit_id))
    End Sub
End Class
