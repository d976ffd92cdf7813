' Defines the collection of rental units and the CUnit record. The GetXML override exports a
' filtered subset of units. Each unit's own XML is wrapped in ELEM tags, and the whole set is
' passed to MXML.AssembleXML under COLLECTION. CUnit keeps images and features as integer-id
' lists, with images resolved in the shared g_images registry, which Remove and RemoveImage delete
' from. Setting rc_active also sets active.
Imports System
Imports System.Text
Imports DBaseObject
Public Class CUnitCollection
  Inherits CBasicCollection

  Public Sub New()
    ' Ties this collection to CUnit through the base class field m_base_object_type.
    m_base_object_type = GetType(CUnit)
  End Sub

  ''' <summary>
  ''' Unlike a plain dump, this export applies two filters: rc_active must be True, and the version
  ''' test must pass.
  ''' </summary>
  Public Overloads Overrides Function GetXML(Optional ByVal version As Integer = 0) As String
    Dim unit As CUnit
    Dim buffer As StringBuilder = New StringBuilder
    Dim the_xml As String
    For Each unit In Me
      ' A version of 0 exports every rc_active unit. Otherwise only newer units pass: for version
      ' 4, a unit at version 5 is written and one at version 4 is not. A unit with rc_active False
      ' is never written, whatever its version.
      If (unit.version > version Or version = 0) And unit.rc_active = True Then
        ' Each unit's XML goes on its own lines between ELEM tags, and the wrapped blocks are
        ' joined in the collection's order.
        buffer.Append("<ELEM>" + vbCrLf + unit.GetXML + vbCrLf + "</ELEM>" + vbCrLf)
      End If
    Next
    the_xml = buffer.ToString
    ' If no unit passes the filters, AssembleXML receives an empty string.
    the_xml = MXML.AssembleXML("COLLECTION", the_xml)
    Return the_xml
  End Function

  Public Class CUnit
    Inherits CBasicObject

    <XMLExportAttribute("NAME", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_name As String
    <XMLExportAttribute("DESCRIPTION", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_description As String
    <XMLExportAttribute("CONTACT_INFO", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_contact_info As String
    <XMLExportAttribute("AVAILABILITY", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_availability As String
    <XMLExportAttribute("PRICE", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_price As String
    ''' <summary>
    ''' Starts True while m_rc_active starts False; the two match only once rc_active has been
    ''' written.
    ''' </summary>
    <XMLExportAttribute("ACTIVE", XMLExportAttribute.EXPORT_TYPE.XT_BOOLEAN)> Private m_active As Boolean = True
    <XMLExportAttribute("IMAGES", XMLExportAttribute.EXPORT_TYPE.XT_COLLECTION)> Private m_images As New Collection
    <XMLExportAttribute("INCLUDED_FEATURES", XMLExportAttribute.EXPORT_TYPE.XT_COLLECTION)> Private m_included_features As New Collection

    <XMLExportAttribute("NOT_INCLUDED_FEATURES", XMLExportAttribute.EXPORT_TYPE.XT_COLLECTION)> Private m_not_included_features As New Collection
    ''' <summary>
    ''' The RC fields are exported with the rest. Type, beds and baths are stored as integers but
    ''' exposed as strings.
    ''' </summary>
    <XMLExportAttribute("RC_DEPOSIT", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_rc_deposit As String
    <XMLExportAttribute("RC_TYPE", XMLExportAttribute.EXPORT_TYPE.XT_INTEGER)> Private m_rc_type As Integer
    <XMLExportAttribute("RC_SQUARE_FOOTAGE", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_rc_square_footage As String
    <XMLExportAttribute("RC_BEDS", XMLExportAttribute.EXPORT_TYPE.XT_INTEGER)> Private m_rc_beds As Integer
    <XMLExportAttribute("RC_BATHS", XMLExportAttribute.EXPORT_TYPE.XT_INTEGER)> Private m_rc_baths As Integer
    <XMLExportAttribute("RC_ACTIVE", XMLExportAttribute.EXPORT_TYPE.XT_BOOLEAN)> Private m_rc_active As Boolean

    ''' <summary>
    ''' Only the id is kept; the image object itself lives in g_images.
    ''' </summary>
    Public Sub AddImage(ByVal image As CImageCollection.CImage)
      m_images.Add(image.id)
    End Sub

    ''' <summary>
    ''' Drops every copy of the id from the list and also deletes the image from g_images.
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
    ''' Deletes each listed image from g_images. The unit's own id lists are left unchanged.
    ''' </summary>
    Public Overrides Sub Remove()
      Dim image_id As Integer
      For Each image_id In m_images
        g_images.Remove(image_id)
      Next
    End Sub

    ''' <summary>
    ''' A linear search of the included feature indices that returns True on the first match; an
    ''' empty list gives False.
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
    ''' Searches only the not-included list, which is kept separately from the included one.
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

    Public Sub New()
    End Sub

    Public Property name() As String
      Get
        Return m_name
      End Get
      Set(ByVal Value As String)
        m_name = Value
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

    Public Property contact_info() As String
      Get
        Return m_contact_info
      End Get
      Set(ByVal Value As String)
        m_contact_info = Value
      End Set
    End Property

    Public Property availability() As String
      Get
        Return m_availability
      End Get
      Set(ByVal Value As String)
        m_availability = Value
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

    Public Property price() As String
      Get
        Return m_price
      End Get
      Set(ByVal Value As String)
        m_price = Value
      End Set
    End Property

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

    Public Property rc_deposit() As String
      Get
        Return m_rc_deposit
      End Get
      Set(ByVal Value As String)
        m_rc_deposit = Value
      End Set
    End Property

    ''' <summary>
    ''' The getter uses CStr and the setter uses CInt. CInt throws on a non-numeric string such as
    ''' an empty one, and it rounds halves to even: "2.5" becomes 2 and "3.5" becomes 4.
    ''' </summary>
    Public Property rc_type() As String
      Get
        Return CStr(m_rc_type)
      End Get
      Set(ByVal Value As String)
        m_rc_type = CInt(Value)
      End Set
    End Property

    Public Property rc_square_footage() As String
      Get
        Return m_rc_square_footage
      End Get
      Set(ByVal Value As String)
        m_rc_square_footage = Value
      End Set
    End Property

    ''' <summary>
    ''' Uses the same string-to-integer conversion as rc_type, so non-numeric input throws and
    ''' fractions are rounded.
    ''' </summary>
    Public Property rc_beds() As String
      Get
        Return CStr(m_rc_beds)
      End Get
      Set(ByVal Value As String)
        m_rc_beds = CInt(Value)
      End Set
    End Property

    ''' <summary>
    ''' Uses the same string-to-integer conversion as rc_type and rc_beds.
    ''' </summary>
    Public Property rc_baths() As String
      Get
        Return CStr(m_rc_baths)
      End Get
      Set(ByVal Value As String)
        m_rc_baths = CInt(Value)
      End Set
    End Property

    ''' <summary>
    ''' Writing this also overwrites m_active, but writing active leaves m_rc_active alone. GetXML
    ''' filters on rc_active only.
    ''' </summary>
    Public Property rc_active() As Boolean
      Get
        Return m_rc_active
      End Get
      Set(ByVal Value As Boolean)
        m_rc_active = Value
        m_active = Value
      End Set
    End Property

  End Class

End Class
