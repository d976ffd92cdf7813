' Holds the splash page's text fields and a map image id. The map is stored as an id and is
' resolved through the shared g_images registry on each read. SetMap records an image's id, and
' BlankMap deletes that image from the registry and clears the id.
Imports DBaseObject
Public Class CSplash
  Inherits CBasicObject

  <XMLExportAttribute("NAME", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_name As String
  <XMLExportAttribute("DETAILS", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_details As String
  <XMLExportAttribute("CONTACT_INFORMATION", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_contact_info As String
  ''' <summary>
  ''' An image id, where 0 means no map, as the BlankMap guard shows.
  ''' </summary>
  <XMLExportAttribute("MAP", XMLExportAttribute.EXPORT_TYPE.XT_INTEGER)> Private m_map As Integer
  <XMLExportAttribute("SLOGAN", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_slogan As String
  <XMLExportAttribute("WEB_ADDRESS", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_web_address As String
  <XMLExportAttribute("EMAIL_ADDRESS", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_email_address As String

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Overwriting the id leaves any previously set map image in g_images.
  ''' </summary>
  Public Sub SetMap(ByVal image As CImageCollection.CImage)
    m_map = image.id
  End Sub

  Public Sub BlankMap()
    ' Skips the registry call when no map is set, then resets the id to 0 so a second call does
    ' nothing.
    If m_map <> 0 Then
      g_images.Remove(m_map)
      m_map = 0
    End If
  End Sub

  Public Property name() As String
    Get
      Return m_name
    End Get
    Set(ByVal Value As String)
      m_name = Value
    End Set
  End Property

  Public Property details() As String
    Get
      Return m_details
    End Get
    Set(ByVal Value As String)
      m_details = Value
    End Set
  End Property

  ''' <summary>
  ''' The property name is spelled contact_informaion. It reads and writes m_contact_info, which is
  ''' exported under CONTACT_INFORMATION.
  ''' </summary>
  Public Property contact_informaion() As String
    Get
      Return m_contact_info
    End Get
    Set(ByVal Value As String)
      m_contact_info = Value
    End Set
  End Property

  Public Property slogan() As String
    Get
      Return m_slogan
    End Get
    Set(ByVal Value As String)
      m_slogan = Value
    End Set
  End Property

  Public Property web_address() As String
    Get
      Return m_web_address
    End Get
    Set(ByVal Value As String)
      m_web_address = Value
    End Set
  End Property

  Public Property email_address() As String
    Get
      Return m_email_address
    End Get
    Set(ByVal Value As String)
      m_email_address = Value
    End Set
  End Property

  ''' <summary>
  ''' Resolved through g_images on each read, so the result follows the registry's current contents.
  ''' </summary>
  Public ReadOnly Property map() As CImageCollection.CImage
    Get
      Return g_images.GetFromID(m_map)
    End Get
  End Property

End Class
