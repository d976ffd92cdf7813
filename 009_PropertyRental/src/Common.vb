''' <summary>
''' Holds the plugin's shared state as public module fields and drives its whole lifecycle:
''' InitVariables sets folders and site addresses, InitPlugin hooks change events and loads the
''' settings data, LoadData and SaveData read and write each collection to its own .data file, and
''' GetHTML turns the data into static HTML pages. Any hooked change event sets g_unsaved_changes,
''' which loading and saving clear. Pages come from text templates filled by TorviBex templaters,
''' with zzz…zzz placeholders then swapped by plain string replacement. The splash page must be
''' built first: it stores the formatted contact text every later page reuses, and while listing
''' locations it writes each location's property pages through callbacks that share private tables
''' and a script buffer.
''' </summary>
Public Module Common
    ''' <summary>
    ''' Plugin folder, the startup folder plus PropertyRental with a trailing backslash; every data
    ''' and template path is built by appending to it, so InitVariables must run before any load,
    ''' save or page build.
    ''' </summary>
    Public g_this_plugin_app_path As String
    Public g_app_path As String
    ''' <summary>
    ''' Shared data collections and page objects; InitPlugin hooks the changed event of each except
    ''' g_common, and LoadData and SaveData read and write them from fixed files under data\.
    ''' </summary>
    Public g_units As New CUnitCollection
    Public g_properties As New CPropertyCollection
    Public g_locations As New CLocationCollection
    Public g_unit_includes As New CUnitIncludesCollection
    Public g_property_includes As New CPropertyIncludesCollection
    Public g_images As New CImageCollection
    Public g_splash As New CSplash
    Public g_news As New CNews
    Public g_corporate_information As New CCorporateInformation
    Public g_contact_information As New CContactInformation
    Public g_about_area As New CAboutArea
    Public g_common As New CRentalCommon
    ''' <summary>
    ''' Script text with one hideElement call per rendered unit, emptied for each location page and
    ''' pasted at zzzUNIT_VIEWSzzz.
    ''' </summary>
    Private m_units_script As New System.Text.StringBuilder
    ''' <summary>
    ''' Set by SomethingChanged on any hooked change event; cleared only at the end of LoadData and
    ''' SaveData.
    ''' </summary>
    Public g_unsaved_changes As Boolean = False
    ''' <summary>
    ''' Image id to the ID of the property or unit whose IMAGES list holds it; filled by
    ''' CallbackProperty and CallbackUnit during a location render.
    ''' </summary>
    Private m_images_hash As New Hashtable
    ''' <summary>
    ''' Unit id to the ID of the property whose UNITS list holds it, used to resolve unit images to
    ''' their property.
    ''' </summary>
    Private m_units_hash As New Hashtable
    ''' <summary>
    ''' Property ID to the first image id in its IMAGES list, or 0 when the list is empty or its
    ''' first entry is not a number.
    ''' </summary>
    Private m_first_image_hash As New Hashtable
    ''' <summary>
    ''' Splash contact text after FormatHTML and the separator-image swap; set by CreateSplashPage
    ''' and read by every page built after it.
    ''' </summary>
    Private m_contact_information As String
    ''' <summary>
    ''' Default site and shop base addresses; InitVariables replaces each with a non-empty app
    ''' setting of the same key.
    ''' </summary>
    Public g_solmefen As String = "http://www.sitehost.example"
    Public g_telnetia As String = "http://www.softwarestore.example"
    ''' <summary>
    ''' These are built when the module initialises and again in InitVariables, once it has read
    ''' g_solmefen and g_telnetia from the settings. A later assignment does not change them.
    ''' </summary>
    Public g_url As String = g_solmefen & "/"
    Public g_buy_url As String = g_telnetia & "/Shop/BuyIt.aspx"
    Public g_exit_app As Boolean = False

#Region "Enum's"
    Public Enum ITEM_TYPE
        NONE
        LOCATION
        PROP
        UNIT
    End Enum

    ''' <summary>
    ''' Page identities for BuildHeader, which marks the matching tab as current; SPLASH matches no
    ''' tab, so a header built for it marks none.
    ''' </summary>
    Public Enum PAGES
        SPLASH = 1
        PROPERTIES = 2
        NEWS = 3
        CORPORATE_INFORMATION = 4
        CONTACT_INFORMATION = 5
        ABOUT_AREA = 6
    End Enum

#End Region


''' <summary>
''' Must run before InitPlugin and the other entry points, since every file path they use is built
''' from the two folder fields set here.
''' </summary>
Public Sub InitVariables()
        g_this_plugin_app_path = Application.StartupPath & "\PropertyRental\"
        g_app_path = Application.StartupPath & "\"
        ' NoBrainerNet.exe.config may name other addresses; unset, the values above stay.
        Dim settings As System.Collections.Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings
        ' A missing key reads as Nothing, which VB compares equal to an empty string, so only a
        ' present, non-empty value replaces the default.
        If settings("g_solmefen") <> "" Then g_solmefen = settings("g_solmefen")
        If settings("g_telnetia") <> "" Then g_telnetia = settings("g_telnetia")
        g_url = g_solmefen & "/"
        g_buy_url = g_telnetia & "/Shop/BuyIt.aspx"
    End Sub

#Region "Init, Save, Load"
    ''' <summary>
    ''' Attaches SomethingChanged to the changed event of eleven collections and page objects (not
    ''' g_common), then shows the splash dialog modally and loads the includes and common settings.
    ''' When the loaded common data has an empty title, the website chooser is shown; ShowDialog
    ''' blocks, so this returns only after it closes.
    ''' </summary>
    Public Sub InitPlugin()
        AddHandler g_units.changed, AddressOf SomethingChanged
        AddHandler g_properties.changed, AddressOf SomethingChanged
        AddHandler g_locations.changed, AddressOf SomethingChanged
        AddHandler g_unit_includes.changed, AddressOf SomethingChanged
        AddHandler g_property_includes.changed, AddressOf SomethingChanged
        AddHandler g_images.changed, AddressOf SomethingChanged
        AddHandler g_splash.changed, AddressOf SomethingChanged
        AddHandler g_news.changed, AddressOf SomethingChanged
        AddHandler g_corporate_information.changed, AddressOf SomethingChanged
        AddHandler g_contact_information.changed, AddressOf SomethingChanged
        AddHandler g_about_area.changed, AddressOf SomethingChanged

        Dim frm As New frmSplash
        frm.ShowDialog()
        g_unit_includes.Load(g_this_plugin_app_path & "data\UNIT_INCLUDES.data")
        Application.DoEvents()
        g_property_includes.Load(g_this_plugin_app_path & "data\PROPERTY_INLUDES.data")
        Application.DoEvents()
        g_common.Load(g_this_plugin_app_path & "data\COMMON.data")
        If g_common.title = "" Then
            Dim frm_choose As New frmChooseWebsite
            frm_choose.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Loads every collection from its file in a fixed order behind a non-modal progress window;
    ''' g_common is loaded by InitPlugin instead. Application.DoEvents before each step lets the
    ''' window repaint, since all loading runs on the UI thread.
    ''' </summary>
    Public Sub LoadData()
        Dim frm As New CalleVo.frmStatusProgress
        frm.SetStatusText("Loading...")
        frm.Show()
        Application.DoEvents()
        frm.AppendDetails("Common Loaded.")

        Application.DoEvents()
        g_images.Load(g_this_plugin_app_path & "data\IMAGES.data")
        frm.AppendDetails("Images Loaded.")

        Application.DoEvents()
        g_unit_includes.Load(g_this_plugin_app_path & "data\UNIT_INCLUDES.data")
        frm.AppendDetails("Unit Includes Loaded.")

        Application.DoEvents()
        g_property_includes.Load(g_this_plugin_app_path & "data\PROPERTY_INLUDES.data")
        frm.AppendDetails("Properties Loaded.")

        Application.DoEvents()
        g_units.Load(g_this_plugin_app_path & "data\UNIT.data")
        frm.AppendDetails("Units Loaded.")

        Application.DoEvents()
        g_properties.Load(g_this_plugin_app_path & "data\PROPERTY.data")
        frm.AppendDetails("Properties Loaded.")

        Application.DoEvents()
        g_locations.Load(g_this_plugin_app_path & "data\LOCATION.data")
        frm.AppendDetails("Locations Loaded.")

        Application.DoEvents()
        g_splash.Load(g_this_plugin_app_path & "data\SPLASH.data")
        frm.AppendDetails("Splash Loaded.")

        Application.DoEvents()
        g_news.Load(g_this_plugin_app_path & "data\NEWS.data")
        frm.AppendDetails("News Loaded.")

        Application.DoEvents()
        g_corporate_information.Load(g_this_plugin_app_path & "data\CORPORATE_INFORMATION.data")
        frm.AppendDetails("Corporate Info Loaded.")

        Application.DoEvents()
        g_contact_information.Load(g_this_plugin_app_path & "data\CONTACT_INFORMATION.data")
        frm.AppendDetails("Contact Info Loaded.")

        Application.DoEvents()
        g_about_area.Load(g_this_plugin_app_path & "data\ABOUT_AREA.data")
        frm.AppendDetails("About Area Loaded.")

        Application.DoEvents()
        ' Runs only once every collection has been read, so it sees the complete loaded data.
        g_locations.Updated()
        frm.Close()
        ' Cleared last, so any change events raised while loading leave no pending-changes mark.
        g_unsaved_changes = False
    End Sub
    ''' <summary>
    ''' Writes g_common and then every collection to the same files LoadData and InitPlugin read,
    ''' each step reported in the progress window, and clears the pending-changes flag at the end.
    ''' </summary>
    Public Sub SaveData()
        'Save All data and cleanup

        Dim frm As New CalleVo.frmStatusProgress
        frm.SetStatusText("Saving...")
        frm.Show()
        Application.DoEvents()
        g_common.Save(g_this_plugin_app_path & "data\COMMON.data")
        frm.AppendDetails("Common Saved.")

        Application.DoEvents()
        g_images.Save(g_this_plugin_app_path & "data\IMAGES.data")
        frm.AppendDetails("Images Saved.")

        Application.DoEvents()
        g_unit_includes.Save(g_this_plugin_app_path & "data\UNIT_INCLUDES.data")
        frm.AppendDetails("Unit Includes Saved.")

        Application.DoEvents()
        g_property_includes.Save(g_this_plugin_app_path & "data\PROPERTY_INLUDES.data")
        frm.AppendDetails("Property Includes Saved.")

        Application.DoEvents()
        g_units.Save(g_this_plugin_app_path & "data\UNIT.data")
        frm.AppendDetails("Units Saved.")

        Application.DoEvents()
        g_properties.Save(g_this_plugin_app_path & "data\PROPERTY.data")
        frm.AppendDetails("Property Saved.")

        Application.DoEvents()
        g_locations.Save(g_this_plugin_app_path & "data\LOCATION.data")
        frm.AppendDetails("Location Saved.")

        Application.DoEvents()
        g_splash.Save(g_this_plugin_app_path & "data\SPLASH.data")
        frm.AppendDetails("Splash Saved.")

        Application.DoEvents()
        g_news.Save(g_this_plugin_app_path & "data\NEWS.data")
        frm.AppendDetails("News Saved.")

        Application.DoEvents()
        g_corporate_information.Save(g_this_plugin_app_path & "data\CORPORATE_INFORMATION.data")
        frm.AppendDetails("Corporate Info. Saved.")

        Application.DoEvents()
        g_contact_information.Save(g_this_plugin_app_path & "data\CONTACT_INFORMATION.data")
        frm.AppendDetails("Contact Info. Saved.")

        Application.DoEvents()
        g_about_area.Save(g_this_plugin_app_path & "data\ABOUT_AREA.data")
        frm.AppendDetails("About Area Saved.")

        Application.DoEvents()
        frm.Close()
        g_unsaved_changes = False
    End Sub

#End Region

#Region "Gen HTML"
    ''' <summary>
    ''' Builds the whole site into the plugin's data folder. Splash comes first: it sets
    ''' m_contact_information, which the four later pages paste into zzzCONTACT_INFORMATIONzzz, and
    ''' while listing locations it writes every location's property pages. Run before it, each later
    ''' page would get Nothing for that text, and String.Replace with Nothing deletes the
    ''' placeholder.
    ''' </summary>
    Public Sub GetHTML()
        Dim frm As New CalleVo.frmStatusProgress
        frm.SetStatusText("Creating Site...")
        frm.Show()

        Application.DoEvents()
        CreateSplashPage()
        frm.AppendDetails("Splash Generated.")

        Application.DoEvents()
        Application.DoEvents()
        CreateNewsPage()
        frm.AppendDetails("News Generated.")

        Application.DoEvents()
        CreateCorporateInformationPage()
        frm.AppendDetails("Corporate Info. Generated.")

        Application.DoEvents()
        CreateContactInformationPage()
        frm.AppendDetails("Contact Info. Generated.")

        Application.DoEvents()
        CreateAboutAreaPage()
        frm.AppendDetails("About Area Generated.")

        Application.DoEvents()
        frm.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Handler for every event hooked in InitPlugin; it only sets the flag, which stays set until
    ''' the next load or save.
    ''' </summary>
    Public Sub SomethingChanged()
        g_unsaved_changes = True
    End Sub
#Region "End the program"
    ''' <summary>
    ''' Raises EndProgram for handlers outside this module; with no handler attached, RaiseEvent
    ''' does nothing.
    ''' </summary>
    Public Sub EndTheProgram()
        RaiseEvent EndProgram()
    End Sub
    Public Event EndProgram()


#End Region

#Region "Header"
    ''' <summary>
    ''' Builds the navigation header. Each of the five tabs links to its page, except the tab for
    ''' the given page, which gets ID current and, for all but Home, loses its link. For example,
    ''' PAGES.NEWS gives Home, About Us, Contact Us and About The Area as links and Resources as
    ''' plain current text. The list replaces zzzTABSzzz, then the template is filled from g_splash.
    ''' </summary>
    Private Function BuildHeader(ByVal page As PAGES) As String
        Dim str_header_template As String
        Dim html_object_template As TorviBex.CHTMLObjectTemplater
        Dim str_tabs As New System.Text.StringBuilder
        Dim str_template_name As String

        str_template_name = g_this_plugin_app_path & "templates\header.template"
        str_header_template = CalleVo.FileLib.LoadDataFile(str_template_name, "")

        str_tabs.Append("  <UL>")
        If page = PAGES.PROPERTIES Then
            ' Home keeps its link even when it is the current tab.
            str_tabs.Append("    <LI ID=""current""><A href=""index.html"" ID=""current"">Home</A></LI>")
        Else
            str_tabs.Append("    <LI><A href=""index.html"">Home</A></LI>")
        End If

        If page = PAGES.NEWS Then
            str_tabs.Append("    <LI ID=""current"">Resources</LI>")
        Else
            str_tabs.Append("    <LI><A href=""news.html"">Resources</A></LI>")
        End If

        If page = PAGES.CORPORATE_INFORMATION Then
            str_tabs.Append("    <LI ID=""current"">About Us</LI>")
        Else
            str_tabs.Append("    <LI><A href=""corporate_information.html"">About Us</A></LI>")
        End If
        
        If page = PAGES.CONTACT_INFORMATION Then
            str_tabs.Append("    <LI ID=""current"">Contact</LI>")
        Else
            str_tabs.Append("    <LI><A href=""contact_information.html"">Contact Us</A></LI>")
        End If

        If page = PAGES.ABOUT_AREA Then
            str_tabs.Append("    <LI ID=""current"">About Area</LI>")
        Else
            str_tabs.Append("    <LI><A href=""about_area.html"">About The Area</A></LI>")
        End If
        str_tabs.Append("  </UL>")

        str_header_template = str_header_template.Replace("zzzTABSzzz", str_tabs.toString)
        html_object_template = New TorviBex.CHTMLObjectTemplater(str_header_template)

        ' Header fields come from the splash object, so every page built with this header shows
        ' the same header data.
        html_object_template.SetObject(g_splash)
        Return html_object_template.GetHTML()

    End Function
#End Region

#Region "Splash Page"
    ''' <summary>
    ''' Renders the location list and the splash page, then writes the result under four
    ''' default-document names. Each location in the list passes through CallbackSplashLocation,
    ''' which also writes that location's property pages.
    ''' </summary>
    Private Sub CreateSplashPage()
        Dim str_splash As String
        Dim str_splash_template_text As String
        Dim str_template_name As String 'used for loading the template
        Dim str_splash_location_object_template_text As String
        Dim html_splash_location_object_template As TorviBex.CHTMLObjectTemplater
        Dim html_splash_location_collection_template As TorviBex.CHTMLCollectionTemplater
        Dim str_splash_location_objects As String
        Dim str_splash_location_template_text As String
        Dim html_splash_template As TorviBex.CHTMLObjectTemplater

        str_template_name = g_this_plugin_app_path & "templates\splash_location.template"
        str_splash_location_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")

        str_template_name = g_this_plugin_app_path & "templates\splash_location_object.template"
        str_splash_location_object_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")

        'load the location object, add in properties, add in locations, get data and turn into html
        html_splash_location_object_template = New TorviBex.CHTMLObjectTemplater(str_splash_location_object_template_text)
        ' Collection templater over all locations, each rendered with the location object
        ' template; the data callback set next runs once per location.
        html_splash_location_collection_template = New TorviBex.CHTMLCollectionTemplater("", str_splash_location_template_text, g_locations, html_splash_location_object_template, True)
        html_splash_location_object_template.SetDataCallback(AddressOf CallbackSplashLocation)

        'Prepare to make the splash page
        m_contact_information = TorviBex.CHTMLObjectTemplater.FormatHTML(g_splash.contact_informaion)
        m_contact_information = CallbackContactInformationFormatter(m_contact_information)
        str_splash_location_objects = html_splash_location_collection_template.GetHTML()

        str_template_name = g_this_plugin_app_path & "templates\splash.template"
        str_splash_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        html_splash_template = New TorviBex.CHTMLObjectTemplater(str_splash_template_text)

        ' The splash's own CONTACT_INFORMATION field gets the same separator swap.
        html_splash_template.AddCallback("CONTACT_INFORMATION", AddressOf CallbackContactInformationFormatter)

        html_splash_template.SetObject(g_splash)
        str_splash = html_splash_template.GetHTML()
        ' The rendered location list is pasted after the splash template is filled, so the splash
        ' templater never processes its markup.
        str_splash = str_splash.Replace("zzzLOCATIONSzzz", str_splash_location_objects)
        ' The same page is saved under the four common default-document names.
        CalleVo.FileLib.SaveDataFile(g_this_plugin_app_path & "data\index.htm", str_splash)
        CalleVo.FileLib.SaveDataFile(g_this_plugin_app_path & "data\index.html", str_splash)
        CalleVo.FileLib.SaveDataFile(g_this_plugin_app_path & "data\default.htm", str_splash)
        CalleVo.FileLib.SaveDataFile(g_this_plugin_app_path & "data\default.html", str_splash)

    End Sub
    ''' <summary>
    ''' Swaps each &lt;BR&gt; for a separator image, turning multi-line contact text into one line.
    ''' Replace is case-sensitive, so a lowercase &lt;br&gt; stays. Nothing is returned unchanged.
    ''' Used directly on the splash contact text and as a field callback on the splash and property
    ''' templates.
    ''' </summary>
    Private Function CallbackContactInformationFormatter(ByVal value As String, Optional ByRef data_hash As Hashtable = Nothing) As String
        If value IsNot Nothing Then
            '<br> </br>
            value = value.Replace("<BR>", " <IMG SRC=""images/SmallBar.gif""> ")
        End If
        Return value
    End Function
    ''' <summary>
    ''' Per-location data callback for the splash list. An inactive location, or one with an empty
    ''' PROPERTIES field, renders as empty text and gets no pages. Otherwise it swaps the COUNTRY
    ''' and STATE codes for text, sets the map column width and writes the location's pages through
    ''' CreatePropertiesPage.
    ''' </summary>
    Private Function CallbackSplashLocation(ByVal value As String, ByRef data_hash As Hashtable, Optional ByVal obj As DBaseObject.CBasicObject = Nothing) As String
        Dim location As CLocationCollection.CLocation = CType(obj, CLocationCollection.CLocation)
        Dim id As Integer
        If Not location.CheckActive Then
            Return ""
        End If
        ' A missing key gives Nothing, which also equals an empty string here.
        If data_hash("PROPERTIES") = "" Then
            Return ""
        End If
        'get parent data
        data_hash.Item("COUNTRY") = g_locations.country.GetText(CInt(data_hash.Item("COUNTRY")))
        data_hash.Item("STATE") = g_locations.state.GetText(CInt(data_hash.Item("STATE")))
        id = CInt(data_hash("ID"))

        ' A MAP value above 0 gives a 160-wide column; 0 or less collapses it to width 0.
        If CInt(data_hash("MAP")) > 0 Then
            value = value.Replace("zzzWIDTHzzz", CStr(160))
        Else
            value = value.Replace("zzzWIDTHzzz", CStr(0))
        End If
        ' Called during the splash render, so one set of pages is written per listed location.
        CreatePropertiesPage(id)
        Return value
    End Function

#End Region

#Region "News Page"
    ''' <summary>
    ''' Fills the news template from g_news, adds the header with Resources as the current tab and
    ''' the shared contact text, and writes news.html.
    ''' </summary>
    Private Sub CreateNewsPage()
        Dim str_news_template_text As String
        Dim str_template_name As String 'used for loading the template
        Dim html_news_template As TorviBex.CHTMLObjectTemplater
        Dim str_news_text As String

        str_template_name = g_this_plugin_app_path & "templates\news.template"
        str_news_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        html_news_template = New TorviBex.CHTMLObjectTemplater(str_news_template_text)

        html_news_template.SetObject(g_news)
        str_news_text = html_news_template.GetHTML()

        str_news_text = str_news_text.Replace("zzzHEADERzzz", BuildHeader(PAGES.NEWS))
        str_news_text = str_news_text.Replace("zzzCONTACT_INFORMATIONzzz", m_contact_information)

        CalleVo.FileLib.SaveDataFile(g_this_plugin_app_path & "data\news.html", str_news_text)

    End Sub
#End Region

#Region "Corporate Information"
    ''' <summary>
    ''' Same pattern as the news page, using g_corporate_information and the About Us tab, written
    ''' to corporate_information.html.
    ''' </summary>
    Private Sub CreateCorporateInformationPage()
        Dim str_info_template_text As String
        Dim str_template_name As String 'used for loading the template
        Dim html_info_template As TorviBex.CHTMLObjectTemplater
        Dim str_info_text As String

        str_template_name = g_this_plugin_app_path & "templates\corporate_information.template"
        str_info_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        html_info_template = New TorviBex.CHTMLObjectTemplater(str_info_template_text)

        html_info_template.SetObject(g_corporate_information)
        str_info_text = html_info_template.GetHTML()

        str_info_text = str_info_text.Replace("zzzHEADERzzz", BuildHeader(PAGES.CORPORATE_INFORMATION))
        str_info_text = str_info_text.Replace("zzzCONTACT_INFORMATIONzzz", m_contact_information)
        CalleVo.FileLib.SaveDataFile(g_this_plugin_app_path & "data\corporate_information.html", str_info_text)

    End Sub
#End Region

#Region "Contact Information"
    ''' <summary>
    ''' Same pattern as the news page, using g_contact_information and the Contact tab, written to
    ''' contact_information.html.
    ''' </summary>
    Private Sub CreateContactInformationPage()
        Dim str_info_template_text As String
        Dim str_template_name As String 'used for loading the template
        Dim html_info_template As TorviBex.CHTMLObjectTemplater
        Dim str_info_text As String

        str_template_name = g_this_plugin_app_path & "templates\contact_information.template"
        str_info_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        html_info_template = New TorviBex.CHTMLObjectTemplater(str_info_template_text)

        html_info_template.SetObject(g_contact_information)
        str_info_text = html_info_template.GetHTML()

        str_info_text = str_info_text.Replace("zzzHEADERzzz", BuildHeader(PAGES.CONTACT_INFORMATION))
        str_info_text = str_info_text.Replace("zzzCONTACT_INFORMATIONzzz", m_contact_information)
        CalleVo.FileLib.SaveDataFile(g_this_plugin_app_path & "data\contact_information.html", str_info_text)

    End Sub
#End Region

#Region "About Area"
    ''' <summary>
    ''' Same pattern as the news page, using g_about_area and the About Area tab, written to
    ''' about_area.html.
    ''' </summary>
    Private Sub CreateAboutAreaPage()
        Dim str_info_template_text As String
        Dim str_template_name As String 'used for loading the template
        Dim html_info_template As TorviBex.CHTMLObjectTemplater
        Dim str_info_text As String

        str_template_name = g_this_plugin_app_path & "templates\about_area.template"
        str_info_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        html_info_template = New TorviBex.CHTMLObjectTemplater(str_info_template_text)

        html_info_template.SetObject(g_about_area)
        str_info_text = html_info_template.GetHTML()

        str_info_text = str_info_text.Replace("zzzHEADERzzz", BuildHeader(PAGES.ABOUT_AREA))
        str_info_text = str_info_text.Replace("zzzCONTACT_INFORMATIONzzz", m_contact_information)
        CalleVo.FileLib.SaveDataFile(g_this_plugin_app_path & "data\about_area.html", str_info_text)

    End Sub
#End Region

#Region "Properties Page"
    ''' <summary>
    ''' Writes the pages for one location. Templates nest as location, then its properties, then
    ''' each property's units, with images and included or excluded features under both properties
    ''' and units. Rendering fills the shared tables through the callbacks, and these then decide
    ''' the image placeholders: one page per recorded image is written as
    ''' location_&lt;id&gt;_&lt;image&gt;.html, and a base page location&lt;id&gt;.html shows each
    ''' property's first image.
    ''' </summary>
    Private Sub CreatePropertiesPage(ByVal location_id As Integer)
        Dim str_template_name As String 'used for loading the template
        'image template and files
        Dim str_image_object_template_text As String
        Dim html_image_object_template As TorviBex.CHTMLObjectTemplater
        Dim str_image_template_text As String
        Dim html_image_collection_template As TorviBex.CHTMLCollectionTemplater
        'included features template and files
        Dim str_include_object_template_text As String
        Dim html_include_object_template As TorviBex.CHTMLObjectTemplater
        Dim str_include_template_text As String
        Dim html_include_collection_template As TorviBex.CHTMLCollectionTemplater
        Dim html_unit_include_collection_template As TorviBex.CHTMLCollectionTemplater
        'excluded features template and files
        Dim str_not_include_object_template_text As String
        Dim html_not_include_object_template As TorviBex.CHTMLObjectTemplater
        Dim str_not_include_template_text As String
        Dim html_not_include_collection_template As TorviBex.CHTMLCollectionTemplater
        Dim html_unit_not_include_collection_template As TorviBex.CHTMLCollectionTemplater
        'Unit template and files
        Dim str_unit_object_template_text As String
        Dim html_unit_object_template As TorviBex.CHTMLObjectTemplater
        Dim str_unit_template_text As String
        Dim html_unit_collection_template As TorviBex.CHTMLCollectionTemplater
        'location template and files
        Dim str_location_template_text As String
        Dim str_location_object_template_text As String
        Dim html_location_object_template As TorviBex.CHTMLObjectTemplater
        'property template and files
        Dim str_property_template_text As String
        Dim str_property_object_template_text As String
        Dim html_property_object_template As TorviBex.CHTMLObjectTemplater
        Dim html_property_collection_template As TorviBex.CHTMLCollectionTemplater
        Dim str_property_script_template_text As String
        Dim str_property_script_object_template_text As String
        Dim html_property_script_object_template As TorviBex.CHTMLObjectTemplater
        Dim html_property_script_collection_template As TorviBex.CHTMLCollectionTemplater
        'main template
        Dim str_main_template_text As String


        Dim str_main_template_replaced As String
        Dim str_main_template As String
        Dim str_properties_script_template As String
        Dim hash_entry As DictionaryEntry
        Dim first_entry As DictionaryEntry
        Dim i As Integer
        Dim image_id As Integer
        Dim web_id As Integer
        Dim key As Integer
        Dim hash As IDictionaryEnumerator


        str_template_name = g_this_plugin_app_path & "templates\main.template"
        str_main_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")

        'first load all the objects, add it to collections
        'turn collections into HTML
        'add collection html to all parent objects
        'change all parent objects into HTML
        'add objects to top object and change everything to HTML
        'load the file into a string and replace the data

        'Process the images and create the template object
        str_template_name = g_this_plugin_app_path & "templates\image_object.template"
        str_image_object_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        str_template_name = g_this_plugin_app_path & "templates\image.template"
        str_image_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        html_image_object_template = New TorviBex.CHTMLObjectTemplater(str_image_object_template_text)
        ' This single image collection templater is attached to both the unit and the property
        ' objects below, so both render images the same way.
        html_image_collection_template = New TorviBex.CHTMLCollectionTemplater("IMAGES", str_image_template_text, g_images, html_image_object_template, False)

        'Process the includes and create the template object
        str_template_name = g_this_plugin_app_path & "templates\include_object.template"
        str_include_object_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        str_template_name = g_this_plugin_app_path & "templates\not_include_object.template"
        str_not_include_object_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        str_template_name = g_this_plugin_app_path & "templates\include.template"
        str_include_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        str_template_name = g_this_plugin_app_path & "templates\not_include.template"
        str_not_include_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        html_include_object_template = New TorviBex.CHTMLObjectTemplater(str_include_object_template_text)
        html_not_include_object_template = New TorviBex.CHTMLObjectTemplater(str_not_include_object_template_text)
        ' Properties and units share the same include and not-include object templates but walk
        ' their own include collections.
        html_include_collection_template = New TorviBex.CHTMLCollectionTemplater("INCLUDED_FEATURES", str_include_template_text, g_property_includes, html_include_object_template, False)
        html_unit_include_collection_template = New TorviBex.CHTMLCollectionTemplater("INCLUDED_FEATURES", str_include_template_text, g_unit_includes, html_include_object_template, False)
        html_not_include_collection_template = New TorviBex.CHTMLCollectionTemplater("NOT_INCLUDED_FEATURES", str_not_include_template_text, g_property_includes, html_not_include_object_template, False)
        html_unit_not_include_collection_template = New TorviBex.CHTMLCollectionTemplater("NOT_INCLUDED_FEATURES", str_not_include_template_text, g_unit_includes, html_not_include_object_template, False)

        'Process the units and create the template object
        str_template_name = g_this_plugin_app_path & "templates\unit_object.template"
        str_unit_object_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        str_template_name = g_this_plugin_app_path & "templates\unit.template"
        str_unit_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        html_unit_object_template = New TorviBex.CHTMLObjectTemplater(str_unit_object_template_text)
        html_unit_collection_template = New TorviBex.CHTMLCollectionTemplater("UNITS", str_unit_template_text, g_units, html_unit_object_template, True)
        html_unit_collection_template.critical_for_parent_display = True 'If there is no unit hide the property


        html_unit_object_template.Add(html_image_collection_template)
        html_unit_object_template.Add(html_unit_include_collection_template)
        html_unit_object_template.Add(html_unit_not_include_collection_template)
        ' CallbackUnit runs for each unit rendered and records its images and its script line.
        html_unit_object_template.SetMainCallback(AddressOf CallbackUnit)

        'Process the location and create the template object
        str_template_name = g_this_plugin_app_path & "templates\location.template"
        str_location_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        str_template_name = g_this_plugin_app_path & "templates\location_object.template"
        str_location_object_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        html_location_object_template = New TorviBex.CHTMLObjectTemplater(str_location_object_template_text)

        'Process the Properties and create the template object
        str_template_name = g_this_plugin_app_path & "templates\property.template"
        str_property_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        str_template_name = g_this_plugin_app_path & "templates\property_object.template"
        str_property_object_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        str_template_name = g_this_plugin_app_path & "templates\property_script.template"
        str_property_script_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        str_template_name = g_this_plugin_app_path & "templates\property_script_object.template"
        str_property_script_object_template_text = CalleVo.FileLib.LoadDataFile(str_template_name, "")
        html_property_object_template = New TorviBex.CHTMLObjectTemplater(str_property_object_template_text)
        html_property_script_object_template = New TorviBex.CHTMLObjectTemplater(str_property_script_object_template_text)

        'Process the Properties and create the template object
        html_property_object_template.Add(html_image_collection_template)
        html_property_object_template.Add(html_unit_collection_template)
        html_property_object_template.Add(html_include_collection_template)
        html_property_object_template.Add(html_not_include_collection_template)
        html_property_object_template.AddCallback("POINTS_OF_INTEREST", AddressOf CallbackPointsOfInterest)
        html_property_object_template.AddCallback("CONTACT_INFO", AddressOf CallbackContactInformationFormatter)
        ' CallbackPreProperty fills blank fields before rendering; CallbackProperty then records
        ' the property's images, first image and units, and blanks inactive ones.
        html_property_object_template.SetMainCallback(AddressOf CallbackProperty)
        html_property_object_template.SetDataCallback(AddressOf CallbackPreProperty)
        html_property_collection_template = New TorviBex.CHTMLCollectionTemplater("PROPERTIES", str_property_template_text, g_properties, html_property_object_template, True)
        ' The script list walks the whole g_properties collection with its own templates,
        ' separately from the location render.
        html_property_script_collection_template = New TorviBex.CHTMLCollectionTemplater("PROPERTIES_SCRIPT", str_property_script_template_text, g_properties, html_property_script_object_template, False)
        html_property_collection_template.critical_for_parent_display = True
        'Process the location and create the template object
        html_location_object_template.Add(html_property_collection_template)
        ' The location to render is fetched by ID; CallbackPreLocation then swaps its state code
        ' for text.
        html_location_object_template.SetObject(g_locations.GetFromID(location_id))
        html_location_object_template.SetDataCallback(AddressOf CallbackPreLocation)
        ' This render runs the property and unit callbacks, which fill m_images_hash,
        ' m_units_hash, m_first_image_hash and m_units_script, emptied here so they hold this
        ' location alone. It must come before the script replacement and the image loops below,
        ' because those only read the tables.
        m_units_script.Length = 0
        m_images_hash.Clear()
        m_units_hash.Clear()
        m_first_image_hash.Clear()
        str_main_template = html_location_object_template.GetHTML()

        ' The rendered location goes into the main page template at zzzDATAzzz; every later
        ' replace works on the combined text.
        str_main_template = str_main_template_text.Replace("zzzDATAzzz", str_main_template)
        str_properties_script_template = html_property_script_collection_template.GetHTML()
        str_main_template = str_main_template.Replace("zzzPROPERTIES_SCRIPTzzz", str_properties_script_template)
        str_main_template = str_main_template.Replace("zzzHEADERzzz", BuildHeader(PAGES.PROPERTIES))
        str_main_template = str_main_template.Replace("zzzUNIT_VIEWSzzz", m_units_script.ToString)

        'replace the image id's with unit id's
        For Each hash_entry In m_images_hash
            web_id = CInt(hash_entry.Key)
            image_id = CInt(hash_entry.Value)

            'this is done for each image, pick the first, change to unit, chagne all later images to first

            If m_units_hash(image_id) <> 0 Then
                image_id = CInt(m_units_hash(image_id))
            End If

            ' Starts from str_main_template each time, so one image's substitution never leaks
            ' into another image's page or into the base page built after the loop.
            str_main_template_replaced = str_main_template.Replace("zzzMAIN_IMAGE_ID" & CStr(image_id) & "zzz", CStr(web_id))
            'Final replace, anything left over is going to be a property
            'for this property, find one with the right name on the end of the list
            For Each first_entry In m_first_image_hash

                key = CInt(first_entry.Key)
                i = CInt(first_entry.Value)
                str_main_template_replaced = str_main_template_replaced.Replace("zzzMAIN_IMAGE_ID" & CStr(key) & "zzz", CStr(i))
            Next

            str_main_template_replaced = str_main_template_replaced.Replace("zzzLOCATION_IDzzz", CStr(location_id))
            str_main_template_replaced = str_main_template_replaced.Replace("zzzCONTACT_INFORMATIONzzz", m_contact_information)

            CalleVo.FileLib.SaveDataFile(g_this_plugin_app_path & "data\location_" & CStr(location_id) & "_" & CStr(web_id) & ".html", str_main_template_replaced)

        Next

        ' Base page: every property shows its first listed image, or 0 when it has none. The site
        ' title at zzzUSERNAMEzzz is filled on this page only.
        hash = m_first_image_hash.GetEnumerator
        While hash.MoveNext
            hash_entry = hash.Current
            key = CInt(hash_entry.Key)
            i = CInt(hash_entry.Value)
            str_main_template = str_main_template.Replace("zzzMAIN_IMAGE_ID" & CStr(key) & "zzz", CStr(i))
        End While

        str_main_template = str_main_template.Replace("zzzLOCATION_IDzzz", CStr(location_id))
        str_main_template = str_main_template.Replace("zzzCONTACT_INFORMATIONzzz", m_contact_information)
        str_main_template = str_main_template.Replace("zzzUSERNAMEzzz", g_common.title)

        CalleVo.FileLib.SaveDataFile(g_this_plugin_app_path & "data\location" & CStr(location_id) & ".html", str_main_template)


    End Sub
    ''' <summary>
    ''' Swaps the location's stored state code for its text before the location template is filled.
    ''' </summary>
    Private Function CallbackPreLocation(ByVal value As String, ByRef data_hash As Hashtable, Optional ByVal obj As DBaseObject.CBasicObject = Nothing) As String
        data_hash.Item("STATE") = g_locations.state.GetText(CInt(data_hash.Item("STATE")))

        Return value
    End Function
    ''' <summary>
    ''' Blank or missing CONTACT_INFO and ADDRESS become a dash, so the property page shows a mark
    ''' instead of an empty field.
    ''' </summary>
    Private Function CallbackPreProperty(ByVal value As String, ByRef data_hash As Hashtable, Optional ByVal obj As DBaseObject.CBasicObject = Nothing) As String
        If data_hash("CONTACT_INFO") = "" Then
            data_hash.Item("CONTACT_INFO") = "-"
        End If
        If data_hash("ADDRESS") = "" Then
            data_hash.Item("ADDRESS") = "-"
        End If
        Return value
    End Function
    ''' <summary>
    ''' Main callback for each property. It records every listed image against the property ID, the
    ''' first listed image (not the smallest) as its first image, and every listed unit against the
    ''' property. Lists are joined with :::, so IMAGES 12:::15 on property 7 gives 12 and 15 mapped
    ''' to 7 and a first image of 12. Recording happens before the active check, so an inactive
    ''' property's images stay in the tables even though it renders as empty text.
    ''' </summary>
    Private Function CallbackProperty(ByVal value As String, ByRef data_hash As Hashtable, Optional ByVal obj As DBaseObject.CBasicObject = Nothing) As String
        Dim str_images() As String
        Dim image_id As String
        Dim str_units() As String
        Dim unit_id As String
        Dim min_image_id As Integer = 0
        Dim str_full_template As String

        str_images = Split(CStr(data_hash("IMAGES")), ":::")

        ' An empty list splits to one empty string, so CInt throws and the first image stays 0; a
        ' bad entry stops the loop, keeping only the entries before it.
        Try
            min_image_id = CInt(str_images(0))
            For Each image_id In str_images
                m_images_hash.Item(CInt(image_id)) = CInt(data_hash.Item("ID"))
            Next
        Catch ex As Exception

        End Try
        m_first_image_hash.Item(CInt(data_hash.Item("ID"))) = min_image_id

        str_units = Split(CStr(data_hash("UNITS")), ":::")
        Try
            For Each unit_id In str_units
                m_units_hash.Item(CInt(unit_id)) = CInt(data_hash.Item("ID"))
            Next
        Catch ex As Exception

        End Try
        str_full_template = value
        str_full_template = str_full_template.Replace("zzzMAIN_IDzzz", CStr(data_hash("ID")))
        Dim prop As CPropertyCollection.CProperty = CType(obj, CPropertyCollection.CProperty)
        If Not prop.CheckActive Then
            str_full_template = ""
        End If
        Return str_full_template
    End Function
    ''' <summary>
    ''' Main callback for each unit: it adds one hideElement line for the unit's DETAILS element,
    ''' records its images against the unit ID (resolved to the property later) and blanks an
    ''' inactive unit. The script line is added before the active check, so inactive units get one
    ''' too.
    ''' </summary>
    Private Function CallbackUnit(ByVal value As String, ByRef data_hash As Hashtable, Optional ByVal obj As DBaseObject.CBasicObject = Nothing) As String
        Dim str_images() As String
        Dim image_id As String

        m_units_script.Append("hideElement('DETAILS" & CStr(data_hash.Item("ID")) & "');" & vbCrLf)

        str_images = Split(CStr(data_hash.Item("IMAGES")), ":::")
        Try
            For Each image_id In str_images
                m_images_hash.Item(CInt(image_id)) = CInt(data_hash.Item("ID"))
            Next
        Catch ex As Exception

        End Try


        ' Only the text FALSE, in any letter case, hides the unit; an empty or missing ACTIVE
        ' keeps it.
        If UCase(data_hash.Item("ACTIVE")) = "FALSE" Then
            value = ""
        End If
        Return value
    End Function

    ''' <summary>
    ''' Field callback for POINTS_OF_INTEREST; Nothing in gives Nothing out.
    ''' </summary>
    Private Function CallbackPointsOfInterest(ByVal value As String, ByRef data_hash As Hashtable) As String
        Dim line As String
        Dim lines() As String
        Dim sb_poi As New System.Text.StringBuilder

        If value Is Nothing Then Return Nothing
        value = value.Replace(vbLf, "")
        value = value.Replace("<BR>", vbCr)

        ' Line feeds are removed and each <BR> (the templater's mark of a line end) becomes a CR,
        ' so the text splits on CR. For example, Beach<BR>Park gives <LI>Beach</LI><LI>Park</LI>.
        ' Empty lines are dropped, and only list items are returned, with no enclosing list tag.
        lines = Split(value, vbCr)
        For Each line In lines
            If line <> "" Then sb_poi.Append("<LI>" & line & "</LI>")
        Next
        Return sb_poi.ToString
    End Function

#End Region

End Module
