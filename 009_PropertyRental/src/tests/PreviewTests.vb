''' <summary>
''' Preview site: Common.GetHTML builds the pages from the shipped templates into data\ beside them.
''' The site is built once, from data made with the program's own collections.
''' </summary>
<NUnit.Framework.TestFixture()> Public Class PreviewTests
    ''' <summary>
    ''' The random temp folder holds copies in templates/ and the generated pages in data/, so the
    ''' shipped folders are never written.
    ''' </summary>
    Private m_folder As String
    ''' <summary>
    ''' Ids are saved so the tests can build expected file names, links and element ids such as
    ''' location&lt;id&gt;.html and DETAILS&lt;id&gt;.
    ''' </summary>
    Private m_town, m_empty_town, m_free_apartment, m_photo, m_harbour, m_loft As Integer

    ''' <summary>
    ''' The site is generated once for the whole fixture, and every test reads the same files.
    ''' </summary>
    <NUnit.Framework.OneTimeSetUp()> Public Sub BuildSite()
        m_folder = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        ' The templates are taken from a PropertyRental/templates folder beside the assembly that
        ' holds Common.
        Dim templates As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Common).Assembly.Location), "PropertyRental/templates")
        IO.Directory.CreateDirectory(m_folder & "/templates")
        IO.Directory.CreateDirectory(m_folder & "/data")
        For Each f As String In IO.Directory.GetFiles(templates)
            IO.File.Copy(f, m_folder & "/templates/" & IO.Path.GetFileName(f))
        Next
        ' The trailing slash is needed because file paths are built from this value by string
        ' concatenation.
        g_this_plugin_app_path = m_folder & "/"
        ' Fresh collections make every item and id on the generated pages come from this setup
        ' only.
        g_units = New CUnitCollection : g_properties = New CPropertyCollection : g_locations = New CLocationCollection
        g_unit_includes = New CUnitIncludesCollection : g_property_includes = New CPropertyIncludesCollection : g_images = New CImageCollection

        g_splash.name = "Miller Homes" : g_splash.slogan = "Homes by the sea" : g_splash.details = "Family landlords"
        ' The contact text has two lines, and the index test expects the line break rendered as an
        ' image separator between them.
        g_splash.contact_informaion = "Ann Miller" & vbCrLf & "555-0100"
        g_news.details = "Pool opens in May" : g_corporate_information.details = "Founded 1990"
        g_contact_information.details = "Office on Main St" : g_about_area.details = "Quiet beaches"

        Dim laundry As New CPropertyIncludesCollection.CPropertyInclude : laundry.name = "Laundry" : g_property_includes.Add(laundry)
        Dim pool As New CPropertyIncludesCollection.CPropertyInclude : pool.name = "Pool" : g_property_includes.Add(pool)
        Dim fridge As New CUnitIncludesCollection.CUnitInclude : fridge.name = "Fridge" : g_unit_includes.Add(fridge)
        Dim parking As New CUnitIncludesCollection.CUnitInclude : parking.name = "Parking" : g_unit_includes.Add(parking)

        ' Springfield has buildings and Shelbyville has none, so the second one should get neither
        ' an index entry nor a page.
        Dim town As New CLocationCollection.CLocation : town.name = "Springfield" : g_locations.Add(town)
        Dim empty_town As New CLocationCollection.CLocation : empty_town.name = "Shelbyville" : g_locations.Add(empty_town)
        ' Elm House carries two points of interest, one included feature and one not included
        ' feature.
        Dim open_building As New CPropertyCollection.CProperty : open_building.name = "Elm House"
        open_building.points_of_interest = "Beach" & vbCrLf & "Park"
        open_building.included_features.Add(laundry.id) : open_building.not_included_features.Add(pool.id)
        ' Oak Court gets only an inactive apartment, so it should be left off the location page.
        Dim closed_building As New CPropertyCollection.CProperty : closed_building.name = "Oak Court"
        g_properties.Add(open_building) : g_properties.Add(closed_building)
        town.AddProperty(open_building.id) : town.AddProperty(closed_building.id)
        ' The image added to Elm House gives m_photo, which names both the thumbnail file and the
        ' photo page.
        Dim photo As New CImageCollection.CImage : g_images.Add(photo) : open_building.AddImage(photo)

        Dim free As New CUnitCollection.CUnit : free.name = "Apt 1" : free.price = "900"
        free.included_features.Add(fridge.id) : free.not_included_features.Add(parking.id)
        ' Apt 2 is inactive but shares Elm House with the active Apt 1, so it must be left out
        ' while Elm House stays on the page.
        Dim hidden As New CUnitCollection.CUnit : hidden.name = "Apt 2" : hidden.active = False
        Dim closed As New CUnitCollection.CUnit : closed.name = "Apt 3" : closed.active = False
        g_units.Add(free) : g_units.Add(hidden) : g_units.Add(closed)
        open_building.AddUnit(free.id) : open_building.AddUnit(hidden.id) : closed_building.AddUnit(closed.id)

        ' Harbour has its own apartment, so its page shows whether the hide script names only that
        ' page's apartments.
        Dim harbour As New CLocationCollection.CLocation : harbour.name = "Harbour" : g_locations.Add(harbour)
        Dim pier As New CPropertyCollection.CProperty : pier.name = "Pier House" : g_properties.Add(pier) : harbour.AddProperty(pier.id)
        Dim loft As New CUnitCollection.CUnit : loft.name = "Loft" : g_units.Add(loft) : pier.AddUnit(loft.id)

        m_town = town.id : m_empty_town = empty_town.id : m_photo = photo.id : m_free_apartment = free.id
        m_harbour = harbour.id : m_loft = loft.id
        ' The site is generated once, after all the data is in place.
        Common.GetHTML()
    End Sub

    ''' <summary>
    ''' This reads a generated page from data/ as text.
    ''' </summary>
    Private Function Page(ByVal name As String) As String
        Return IO.File.ReadAllText(m_folder & "/data/" & name)
    End Function

    <NUnit.Framework.Test()> Public Sub PreviewWritesLinkedPagesWithTheTypedValues()
        ' All four default index names must carry the splash details.
        For Each name As String In New String() {"index.html", "index.htm", "default.htm", "default.html"}
            NUnit.Framework.StringAssert.Contains("Family landlords", Page(name))
        Next
        ' The index links each location that has buildings to location<id>.html.
        NUnit.Framework.StringAssert.Contains("<a href=""location" & m_town & ".html"">", Page("index.html"))
        NUnit.Framework.StringAssert.Contains("Ann Miller <IMG SRC=""images/SmallBar.gif""> 555-0100", Page("index.html"))
        NUnit.Framework.StringAssert.Contains("Pool opens in May", Page("news.html"))
        NUnit.Framework.StringAssert.Contains("Founded 1990", Page("corporate_information.html"))
        NUnit.Framework.StringAssert.Contains("Office on Main St", Page("contact_information.html"))
        NUnit.Framework.StringAssert.Contains("Quiet beaches", Page("about_area.html"))
        Dim location As String = Page("location" & m_town & ".html")
        NUnit.Framework.StringAssert.Contains("Elm House", location)
        NUnit.Framework.StringAssert.Contains("Apt 1", location)
        NUnit.Framework.StringAssert.Contains("<A href=""news.html"">Resources</A>", location)
        ' The photo thumbnail links to location_<town>_<photo>.html and shows <photo>.jpg, and
        ' that page must carry the slogan.
        NUnit.Framework.StringAssert.Contains("<a href=""location_" & m_town & "_" & m_photo & ".html""><img src=""" & m_photo & ".jpg""", location)
        NUnit.Framework.StringAssert.Contains("Homes by the sea", Page("location_" & m_town & "_" & m_photo & ".html"))
    End Sub

    <NUnit.Framework.Test()> Public Sub UnlistedApartmentIsLeftOut()
        Dim location As String = Page("location" & m_town & ".html")
        ' The active apartment gets a details element with the id DETAILS<id>.
        NUnit.Framework.StringAssert.Contains("id=""DETAILS" & m_free_apartment & """", location)
        NUnit.Framework.StringAssert.DoesNotContain("Apt 2", location)
    End Sub

    <NUnit.Framework.Test()> Public Sub LocationPageHidesOnlyItsOwnApartments()
        Dim harbour As String = Page("location" & m_harbour & ".html")
        ' Harbour's page must hide its own Loft and must not hide Apt 1, which belongs to
        ' Springfield.
        NUnit.Framework.StringAssert.Contains("hideElement('DETAILS" & m_loft & "');", harbour)
        NUnit.Framework.StringAssert.DoesNotContain("hideElement('DETAILS" & m_free_apartment & "');", harbour)
    End Sub

    <NUnit.Framework.Test()> Public Sub BuildingWithoutListedApartmentIsLeftOut()
        NUnit.Framework.StringAssert.DoesNotContain("Oak Court", Page("location" & m_town & ".html"))
    End Sub

    <NUnit.Framework.Test()> Public Sub LocationWithoutBuildingsGetsNoEntryAndNoPage()
        NUnit.Framework.StringAssert.DoesNotContain("Shelbyville", Page("index.html"))
        NUnit.Framework.FileAssert.DoesNotExist(m_folder & "/data/location" & m_empty_town & ".html")
    End Sub

    <NUnit.Framework.Test()> Public Sub FeatureListsShowIncludedAndNotIncluded()
        Dim location As String = Page("location" & m_town & ".html")
        ' The expected lists are joined with vbLf, so the generated list lines end in a line feed
        ' only. Both buildings and apartments produce Included and Not included lists.
        NUnit.Framework.StringAssert.Contains("<b>Included:</b>" & vbLf & "<ul>" & vbLf & "<li>Laundry</li>", location)
        NUnit.Framework.StringAssert.Contains("<b>Not included:</b>" & vbLf & "<ul>" & vbLf & "<li>Pool</li>", location)
        NUnit.Framework.StringAssert.Contains("<b>Included:</b>" & vbLf & "<ul>" & vbLf & "<li>Fridge</li>", location)
        NUnit.Framework.StringAssert.Contains("<b>Not included:</b>" & vbLf & "<ul>" & vbLf & "<li>Parking</li>", location)
    End Sub

    <NUnit.Framework.Test()> Public Sub PointsOfInterestGiveOneItemPerLine()
        ' The two points of interest, separated by CrLf, must come out as one list item per line.
        NUnit.Framework.StringAssert.Contains("<ul><LI>Beach</LI><LI>Park</LI></ul>", Page("location" & m_town & ".html"))
    End Sub

    <NUnit.Framework.Test()> Public Sub HeaderMarksTheCurrentPageTab()
        ' On the news page the Resources tab is marked current and Home stays a link. On a
        ' location page, Home is the tab marked current.
        NUnit.Framework.StringAssert.Contains("<LI ID=""current"">Resources</LI>", Page("news.html"))
        NUnit.Framework.StringAssert.Contains("<LI><A href=""index.html"">Home</A></LI>", Page("news.html"))
        NUnit.Framework.StringAssert.Contains("<LI ID=""current""><A href=""index.html"" ID=""current"">Home</A></LI>", Page("location" & m_town & ".html"))
    End Sub
End Class
