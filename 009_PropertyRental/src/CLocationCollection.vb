' Stores rental locations together with the fixed country and state tables used to describe them.
' Each CLocation keeps its own text and numeric codes but refers to buildings and its map only by
' id. Those ids are resolved through the shared g_properties and g_images collections when the
' location is read, checked or removed. CStates and CCountries extend CItemArray into lookup
' lists, which the collection's constructor fills with fixed ids. GetCountryArray and
' GetStateArray copy these lists into arrays.
Option Strict Off
Option Explicit On

Imports DBaseObject
Imports CalleVo

Public Class CLocationCollection
    Inherits CBasicCollection

    Public Class CLocation
        Inherits DBaseObject.CBasicObject

        ''' <summary>
        ''' Each field is written under the named element. MAP holds an image id, COUNTRY and STATE
        ''' hold ids from the tables built in this collection's constructor, and PROPERTIES holds
        ''' the list of building ids.
        ''' </summary>
        <XMLExport("NAME", XMLExportAttribute.EXPORT_TYPE.EXPORT_STRING)> Private m_name As String
        <XMLExport("DESCRIPTION", XMLExportAttribute.EXPORT_TYPE.EXPORT_STRING)> Private m_description As String
        <XMLExport("PROPERTIES", XMLExportAttribute.EXPORT_TYPE.EXPORT_COLLECTION)> Private m_properties As Collection
        <XMLExport("MAP", XMLExportAttribute.EXPORT_TYPE.EXPORT_NUMBER)> Private m_map As Integer
        <XMLExport("COUNTRY", XMLExportAttribute.EXPORT_TYPE.EXPORT_NUMBER)> Private m_country As Integer
        <XMLExport("STATE", XMLExportAttribute.EXPORT_TYPE.EXPORT_NUMBER)> Private m_state As Integer

        Public Sub New()
            MyBase.New()
            ' Created here so a new location can take AddProperty, CheckActive and Remove calls
            ' while its list is still empty.
            m_properties = New Collection
        End Sub

        ''' <summary>
        ''' Appends the id without checking for an existing entry, so the same building can be
        ''' listed twice, and RemoveProperty then drops every copy.
        ''' </summary>
        Public Function AddProperty(ByVal property_id As Integer)
            m_properties.Add(property_id)
            Updated()
        End Function


        ''' <summary>
        ''' Removes every listed building from g_properties (and so their units and images) and the
        ''' map image from g_images.
        ''' </summary>
        Public Overrides Sub Remove()
            For Each property_id As Integer In m_properties
                g_properties.Remove(property_id)
            Next
            g_images.Remove(m_map)
        End Sub
        ''' <summary>
        ''' Rebuilds the list without any entry equal to removed_id, so duplicates are all removed.
        ''' Unlike AddProperty, it does not call Updated.
        ''' </summary>
        Public Sub RemoveProperty(ByVal removed_id As Integer)
            Dim property_id As Integer
            Dim tmp As New Collection

            For Each property_id In m_properties
                If property_id <> removed_id Then
                    tmp.Add(property_id)
                End If
            Next
            ' Because a new collection is swapped in, a reference taken earlier from the
            ' properties getter still points at the old list, which keeps the removed id.
            m_properties = tmp
        End Sub

        ''' <summary>
        ''' Only the image's id is stored, and the map property looks it up in g_images again on
        ''' each read.
        ''' </summary>
        Public Sub SetMap(ByVal image As CImageCollection.CImage)
            m_map = image.id
        End Sub
        ''' <summary>
        ''' An id of 0 marks a location without a map, so the guard skips g_images.Remove when no
        ''' map is set.
        ''' </summary>
        Public Sub BlankMap()
            If m_map <> 0 Then
                g_images.Remove(m_map)
                m_map = 0
            End If
        End Sub

        ''' <summary>
        ''' Returns True when at least one listed building reports itself active, and False for an
        ''' empty list. The loop keeps going after a match, so every id is looked up in
        ''' g_properties.
        ''' </summary>
        Public Function CheckActive() As Boolean
            Dim result As Boolean = False

            For Each property_id As Integer In m_properties
                Dim obj As CPropertyCollection.CProperty = CType(g_properties.GetFromID(property_id), CPropertyCollection.CProperty)
                If obj.CheckActive Then result = True
            Next

            Return (result)
        End Function

        Public Property name() As String
            Get
                Return (m_name)
            End Get
            Set(ByVal Value As String)
                m_name = Value
            End Set
        End Property
        Public Property description() As String
            Get
                Return (m_description)
            End Get
            Set(ByVal Value As String)
                m_description = Value
            End Set
        End Property
        Public ReadOnly Property map() As CImageCollection.CImage
            Get
                Return CType(g_images.GetFromID(m_map), CImageCollection.CImage)
            End Get
        End Property
        Public Property properties() As Collection
            Get
                Return (m_properties)
            End Get
            Set(ByVal Value As Collection)
                m_properties = Value
            End Set
        End Property

        ''' <summary>
        ''' Country and state are stored as integers but exposed as strings: an m_country of 2 reads
        ''' as "2", and setting "2" stores 2. The setter's CInt throws on text that is not a number
        ''' and rounds halves to even, so "2.5" stores 2.
        ''' </summary>
        Public Property country() As String
            Get
                Return (CStr(m_country))
            End Get
            Set(ByVal Value As String)
                m_country = CInt(Value)
            End Set
        End Property
        Public Property state() As String
            Get
                Return (CStr(m_state))
            End Get
            Set(ByVal Value As String)
                m_state = CInt(Value)
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Each entry in this state table carries its own id and its country's id. GetStates returns
    ''' one country's entries in the order they were added, or an empty Collection when none match.
    ''' For example, GetStates(1) returns the thirteen entries with ids 52 to 64.
    ''' </summary>
    Public Class CStates
        Inherits CItemArray

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Stores a CState rather than a plain CItemObject, so that GetStates can read its country
        ''' id.
        ''' </summary>
        Public Overloads Sub Add(ByVal country_id As Integer, ByVal state_id As Integer, ByVal name As String)
            Dim state As New CState(country_id, state_id, name)

            m_collection.Add(state)
        End Sub

        Public Function GetStates(ByVal country_id As Integer) As Collection
            Dim state As CState
            Dim return_collection As New Collection

            For Each state In m_collection
                If state.country_id = country_id Then
                    return_collection.Add(state)
                End If
            Next

            Return (return_collection)
        End Function

        ''' <summary>
        ''' Sets the inherited protected id and name directly, next to its own country id.
        ''' </summary>
        Public Class CState
            Inherits CItemArray.CItemObject

            Private m_country_id As Integer


            Public Sub New()
                MyBase.New()
            End Sub

            Public Sub New(ByVal country_id As Integer, ByVal state_id As Integer, ByVal name As String)
                MyBase.New()

                m_country_id = country_id
                m_id = state_id
                m_name = name
            End Sub

            Public ReadOnly Property country_id() As Integer
                Get
                    Return (m_country_id)
                End Get
            End Property
        End Class
    End Class

    Public Class CCountries
        Inherits CItemArray

        Public Sub New()
            MyBase.New()

        End Sub
        ''' <summary>
        ''' Returns a new Collection holding the same CCountry objects, so adding or removing
        ''' entries in the result leaves the table unchanged.
        ''' </summary>
        Public Function GetCountries() As Collection
            Dim country As CCountries.CCountry
            Dim collect As New Collection

            For Each country In m_collection
                collect.Add(country)
            Next

            Return (collect)
        End Function
        Public Overloads Sub Add(ByVal country_id As Integer, ByVal name As String)
            Dim country As New CCountry(country_id, name)

            m_collection.Add(country)
        End Sub

        Public Class CCountry
            Inherits CItemArray.CItemObject

            Public Sub New()
                MyBase.New()
            End Sub

            Public Sub New(ByVal country_id As Integer, ByVal name As String)
                MyBase.New()

                m_id = country_id
                m_name = name
            End Sub

        End Class
    End Class

    Private m_states As CLocationCollection.CStates
    Private m_countries As CLocationCollection.CCountries

    ''' <summary>
    ''' Builds the lookup tables once for each collection. Country ids run from 1 to 9, and state
    ''' ids keep counting across countries, so a state id alone identifies one entry.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        m_states = New CLocationCollection.CStates
        m_countries = New CLocationCollection.CCountries

        m_base_object_type = GetType(CLocation)

        m_countries.Add(1, "Canada")
        m_countries.Add(2, "United States")
        m_countries.Add(3, "Europe")
        m_countries.Add(4, "South America")
        m_countries.Add(5, "Africa")
        m_countries.Add(6, "Middle East")
        m_countries.Add(7, "Asia")
        m_countries.Add(8, "Australia")
        m_countries.Add(9, "Japan")

        m_states.Add(2, 1, "Alabama")
        m_states.Add(2, 2, "Alaska")
        m_states.Add(2, 3, "Arkansas")
        m_states.Add(2, 4, "Arizona")
        m_states.Add(2, 5, "California")
        m_states.Add(2, 6, "Colorado")
        m_states.Add(2, 7, "Connecticut")
        m_states.Add(2, 8, "Delaware")
        m_states.Add(2, 9, "Florida")
        m_states.Add(2, 10, "Georgia")
        m_states.Add(2, 11, "Hawaii")
        m_states.Add(2, 12, "Idaho")
        m_states.Add(2, 13, "Illinois")
        m_states.Add(2, 14, "Indiana")
        m_states.Add(2, 15, "Iowa")
        m_states.Add(2, 16, "Kansas")
        m_states.Add(2, 17, "Kentucky")
        m_states.Add(2, 18, "Louisiana")
        m_states.Add(2, 19, "Maine")
        m_states.Add(2, 20, "Maryland")
        m_states.Add(2, 21, "Massachusetts")
        m_states.Add(2, 22, "Michigan")
        m_states.Add(2, 23, "Minnesota")
        m_states.Add(2, 24, "Mississippi")
        m_states.Add(2, 25, "Missouri")
        m_states.Add(2, 26, "Montana")
        m_states.Add(2, 27, "Nebraska")
        m_states.Add(2, 28, "Nevada")
        m_states.Add(2, 29, "New Hampshire")
        m_states.Add(2, 30, "New Jersey")
        m_states.Add(2, 31, "New Mexico")
        m_states.Add(2, 32, "New York")
        m_states.Add(2, 33, "North Carolina")
        m_states.Add(2, 34, "North Dakota")
        m_states.Add(2, 35, "Ohio")
        m_states.Add(2, 36, "Oklahoma")
        m_states.Add(2, 37, "Oregon")
        m_states.Add(2, 38, "Pennsylvania")
        m_states.Add(2, 39, "Rhode Island")
        m_states.Add(2, 40, "South Carolina")
        m_states.Add(2, 41, "South Dakota")
        m_states.Add(2, 42, "Tennessee")
        m_states.Add(2, 43, "Texas")
        m_states.Add(2, 44, "Utah")
        m_states.Add(2, 45, "Vermont")
        m_states.Add(2, 46, "Virginia")
        m_states.Add(2, 47, "Washington")
        m_states.Add(2, 48, "West Virginia")
        m_states.Add(2, 49, "Wisconsin")
        m_states.Add(2, 50, "Wyoming")

        ' Adding this entry brings country 2 to 51 states, with ids 1 to 51.
        m_states.Add(2, 51, "District of Columbia")

        ' Country 1 takes ids 52 to 64, continuing after the ids used for country 2.
        m_states.Add(1, 52, "Nova Scotia")
        m_states.Add(1, 53, "Newfoundland")
        m_states.Add(1, 54, "New Brunswick")
        m_states.Add(1, 55, "PEI")
        m_states.Add(1, 56, "British Columbia")
        m_states.Add(1, 57, "Saskatchewan")
        m_states.Add(1, 58, "Manitoba")
        m_states.Add(1, 59, "Alberta")
        m_states.Add(1, 60, "Nunavut")
        m_states.Add(1, 61, "NWT")
        m_states.Add(1, 62, "Yukon")
        m_states.Add(1, 63, "Quebec")
        m_states.Add(1, 64, "Ontario")

        ' Country 3 gets a single catch-all entry. Countries 4 to 9 have no states, so
        ' GetStateArray returns an empty array for them.
        m_states.Add(3, 65, "Other")
    End Sub

    ''' <summary>
    ''' Copies the nine countries into an array in the order they were added, working from the copy
    ''' that GetCountries returns.
    ''' </summary>
    Public Function GetCountryArray() As CLocationCollection.CCountries.CCountry()
        Dim index As Integer = 0
        Dim return_array As CLocationCollection.CCountries.CCountry()
        Dim countries As Collection
        Dim country As CLocationCollection.CCountries.CCountry

        countries = m_countries.GetCountries
        ReDim return_array(countries.Count - 1)

        For Each country In countries
            return_array(index) = country
            index += 1
        Next
        Return (return_array)
    End Function

    ''' <summary>
    ''' Returns one country's states as an array: country 2 gives 51 entries, and an id with no
    ''' states leads to ReDim(-1), an empty array.
    ''' </summary>
    Public Function GetStateArray(ByVal country_id As Integer) As CLocationCollection.CStates.CState()
        Dim index As Integer = 0
        Dim state As CLocationCollection.CStates.CState
        Dim states As Collection
        Dim return_array() As CLocationCollection.CStates.CState

        states = m_states.GetStates(country_id)
        ReDim return_array(states.Count - 1)

        For Each state In states
            return_array(index) = state
            index += 1
        Next
        Return (return_array)

    End Function


    ''' <summary>
    ''' Exposes the live tables rather than copies, so Add calls on them change what GetCountryArray
    ''' and GetStateArray return.
    ''' </summary>
    Public ReadOnly Property country() As CLocationCollection.CCountries
        Get
            Return (m_countries)
        End Get
    End Property
    Public ReadOnly Property state() As CLocationCollection.CStates
        Get
            Return (m_states)
        End Get
    End Property


End Class
