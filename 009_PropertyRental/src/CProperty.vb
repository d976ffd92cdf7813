' Defines a collection of CProperty records, each holding descriptive text, a map image id and
' four integer-id lists: images, included features, not-included features and units. Images and
' units are stored only by id and are resolved through the shared g_images and g_units registries,
' so this record and those registries must stay in step. Remove deletes every referenced unit,
' every image and the map from those registries. Whether a property counts as active can come from
' its own flag or, through CheckActive, from the active flags of its units.
Imports System
Imports DBaseObject
Public Class CPropertyCollection
  Inherits CBasicCollection

  Public Sub New()
    ' Ties this collection to CProperty through the base class field m_base_object_type.
    m_base_object_type = GetType(CProperty)
  End Sub

  Public Class CProperty
    Inherits CBasicObject

    <XMLExportAttribute("NAME", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_name As String
    <XMLExportAttribute("ADDRESS", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_address As String
    <XMLExportAttribute("DESCRIPTION", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_description As String
    <XMLExportAttribute("CONTACT_INFO", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_contact_info As String
    <XMLExportAttribute("POINTS_OF_INTEREST", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_points_of_interest As String
    ''' <summary>
    ''' Holds an image id rather than an image; BlankMap treats 0 as meaning no map is set.
    ''' </summary>
    <XMLExportAttribute("MAP", XMLExportAttribute.EXPORT_TYPE.XT_INTEGER)> Private m_map As Integer
    <XMLExportAttribute("ACTIVE", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_active As Boolean
    <XMLExportAttribute("IMAGES", XMLExportAttribute.EXPORT_TYPE.XT_COLLECTION)> Private m_images As New Collection
    <XMLExportAttribute("INCLUDED_FEATURES", XMLExportAttribute.EXPORT_TYPE.XT_COLLECTION)> Private m_included_features As New Collection
    <XMLExportAttribute("NOT_INCLUDED_FEATURES", XMLExportAttribute.EXPORT_TYPE.XT_COLLECTION)> Private m_not_included_features As New Collection
    ''' <summary>
    ''' Holds unit ids, which CheckActive and Remove look up in g_units.
    ''' </summary>
    <XMLExportAttribute("UNITS", XMLExportAttribute.EXPORT_TYPE.XT_COLLECTION)> Private m_units As New Collection

    ''' <summary>
    ''' Appends without checking for an existing copy, so the same id can be listed twice; it then
    ''' calls Updated on the base object.
    ''' </summary>
    Public Function AddUnit(ByVal unit_id As Integer)
      m_units.Add(unit_id)
      Updated()
    End Function

    ''' <summary>
    ''' Rebuilds the list, keeping each id that differs from unit_id, so every copy is dropped: {3,
    ''' 5, 3} minus 3 leaves {5}. The unit itself stays in g_units.
    ''' </summary>
    Public Sub RemoveUnit(ByVal unit_id As Integer)
      Dim c As New Collection
      Dim u As Integer
      For Each u In m_units
        If u <> unit_id Then
          c.Add(u)
        End If
      Next
      m_units = c
    End Sub

    ''' <summary>
    ''' Cascades the delete to the shared registries: each listed unit, each listed image, and then
    ''' the map id. This record's own id lists are left unchanged.
    ''' </summary>
    Public Overrides Sub Remove()
      Dim unit_id As Integer
      Dim image_id As Integer
      For Each unit_id In m_units
        g_units.Remove(unit_id)
      Next
      For Each image_id In m_images
        g_images.Remove(image_id)
      Next
      g_images.Remove(m_map)
    End Sub

    ''' <summary>
    ''' Only the id is kept; the image object itself lives in g_images.
    ''' </summary>
    Public Sub AddImage(ByVal image As CImageCollection.CImage)
      m_images.Add(image.id)
    End Sub

    ''' <summary>
    ''' Filters out every copy of the id and then also deletes the image from g_images, unlike
    ''' RemoveUnit, which leaves the unit in its registry.
    ''' </summary>
    Public Sub RemoveImage(ByVal image As CImageCollection.CImage)
      Dim current_image_id As Integer
      Dim replacement_images As New Collection
      For Each current_image_id In m_images
        If current_image_id <> image.id Then
          replacement_images.Add(current_image_id)
        End If
      Next
      m_images = replacement_images
      g_images.Remove(image.id)
    End Sub

    ''' <summary>
    ''' Overwrites the id without deleting the previously set map image from g_images; only BlankMap
    ''' deletes a map image.
    ''' </summary>
    Public Sub SetMap(ByVal image As CImageCollection.CImage)
      m_map = image.id
    End Sub

    Public Sub BlankMap()
      ' With 0 meaning no map, the guard skips the registry call when nothing is set.
      If m_map <> 0 Then
        g_images.Remove(m_map)
        m_map = 0
      End If
    End Sub

    ''' <summary>
    ''' Returns True at the first listed unit that resolves in g_units and has active set. Ids that
    ''' resolve to Nothing are skipped, and an empty list gives False. m_active is not consulted.
    ''' </summary>
    Public Function CheckActive() As Boolean
      Dim active As Boolean = False
      Dim test_unit_id As Integer
      Dim test_unit As CUnitCollection.CUnit
      For Each test_unit_id In m_units
        test_unit = g_units.GetFromID(test_unit_id)
        If Not test_unit Is Nothing Then
          If test_unit.active = True Then
            active = True
            Exit For
          End If
        End If
      Next
      Return active
    End Function

    ''' <summary>
    ''' A linear search of the feature indices that returns on the first match; an empty list gives
    ''' False.
    ''' </summary>
    Public Function CheckIncluded(ByVal index As Integer) As Boolean
      Dim f As Integer
      Dim isch As Boolean = False
      For Each f In m_included_features
        If f = index Then
          isch = True
          Exit For
        End If
      Next
      Return isch
    End Function

    ''' <summary>
    ''' Searches only the not-included list; nothing keeps the two lists disjoint, so one index can
    ''' appear in both or in neither.
    ''' </summary>
    Public Function CheckNotIncluded(ByVal index As Integer) As Boolean
      Dim f As Integer
      Dim isch As Boolean = False
      For Each f In m_not_included_features
        If f = index Then
          isch = True
          Exit For
        End If
      Next
      Return isch
    End Function

    Public Property name() As String
      Get
        Return m_name
      End Get
      Set(ByVal Value As String)
        m_name = Value
      End Set
    End Property

    Public Property address() As String
      Get
        Return m_address
      End Get
      Set(ByVal Value As String)
        m_address = Value
      End Set
    End Property

    Public Property description() As String
      Get
        Return m_description
      End Get
      Set(ByVal Value As String)
        m_description = Value
      End Set
    End Property

    Public Property points_of_interest() As String
      Get
        Return m_points_of_interest
      End Get
      Set(ByVal Value As String)
        m_points_of_interest = Value
      End Set
    End Property

    Public Property contact_info() As String
      Get
        Return m_contact_info
      End Get
      Set(ByVal Value As String)
        m_contact_info = Value
      End Set
    End Property

    Public Property active() As Boolean
      Get
        Return m_active
      End Get
      Set(ByVal Value As Boolean)
        m_active = Value
      End Set
    End Property

    ''' <summary>
    ''' Returns the live Collection reference, so callers can still add to or remove from it
    ''' directly.
    ''' </summary>
    Public ReadOnly Property images() As Collection
      Get
        Return m_images
      End Get
    End Property

    Public Property included_features() As Collection
      Get
        Return m_included_features
      End Get
      Set(ByVal Value As Collection)
        m_included_features = Value
      End Set
    End Property

    Public Property not_included_features() As Collection
      Get
        Return m_not_included_features
      End Get
      Set(ByVal Value As Collection)
        m_not_included_features = Value
      End Set
    End Property

    ''' <summary>
    ''' Replaces the whole id list; unlike AddUnit, it does not call Updated.
    ''' </summary>
    Public Property units() As Collection
      Get
        Return m_units
      End Get
      Set(ByVal Value As Collection)
        m_units = Value
      End Set
    End Property

    ''' <summary>
    ''' Looks the id up in g_images on every read, so the result follows the registry's current
    ''' contents.
    ''' </summary>
    Public ReadOnly Property map() As CImageCollection.CImage
      Get
        Return g_images.GetFromID(m_map)
      End Get
    End Property

  End Class

End Class
