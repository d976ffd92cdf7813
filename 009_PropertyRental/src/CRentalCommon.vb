' Holds site-wide settings: one enable flag for each of six pages, a title and a seat count.
' SetPageStatus maps an ENABLE_PAGE value onto the matching flag. The flags and the title carry
' XML export tags.
Imports System
Imports DBaseObject
Public Class CRentalCommon
  Inherits CBasicObject
  <XMLExportAttribute("SPLASH_ENABLED", XMLExportAttribute.EXPORT_TYPE.XT_BOOLEAN)> Private m_splash_page_enabled As Boolean
  <XMLExportAttribute("PROPERTIES_ENABLED", XMLExportAttribute.EXPORT_TYPE.XT_BOOLEAN)> Private m_properties_page_enabled As Boolean
  <XMLExportAttribute("ABOUT_THE_AREA_ENABLED", XMLExportAttribute.EXPORT_TYPE.XT_BOOLEAN)> Private m_about_the_area_page_enabled As Boolean
  <XMLExportAttribute("CONTACT_INFORMATION_ENABLED", XMLExportAttribute.EXPORT_TYPE.XT_BOOLEAN)> Private m_contact_information_page_enabled As Boolean
  <XMLExportAttribute("CORPORATE_INFORMTION_ENABLED", XMLExportAttribute.EXPORT_TYPE.XT_BOOLEAN)> Private m_corporate_information_page_enabled As Boolean
  <XMLExportAttribute("NEWS_ENABLED", XMLExportAttribute.EXPORT_TYPE.XT_BOOLEAN)> Private m_news_page_enabled As Boolean
  <XMLExportAttribute("TITLE", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_title As String
  ''' <summary>
  ''' This is the only field here without an XMLExportAttribute.
  ''' </summary>
  Private m_seats As Integer

  ''' <summary>
  ''' Numbering starts at 1, so PROPERTIES is 2 and NEWS is 6; no member has the value 0.
  ''' </summary>
  Public Enum ENABLE_PAGE
    SPLASH = 1
    PROPERTIES
    ABOUT_THE_AREA
    CONTACT_INFORMATION
    CORPORATE_INFORMATION
    NEWS
  End Enum

  Public Sub New()
  End Sub

  ''' <summary>
  ''' A value outside the six members matches no Case, so the call changes nothing. The setters do
  ''' not call Updated.
  ''' </summary>
  Public Sub SetPageStatus(ByVal page As ENABLE_PAGE, ByVal status As Boolean)
    Select Case page
      Case ENABLE_PAGE.ABOUT_THE_AREA
        m_about_the_area_page_enabled = status
      Case ENABLE_PAGE.CONTACT_INFORMATION
        m_contact_information_page_enabled = status
      Case ENABLE_PAGE.CORPORATE_INFORMATION
        m_corporate_information_page_enabled = status
      Case ENABLE_PAGE.NEWS
        m_news_page_enabled = status
      Case ENABLE_PAGE.PROPERTIES
        m_properties_page_enabled = status
      Case ENABLE_PAGE.SPLASH
        m_splash_page_enabled = status
    End Select
  End Sub

  Public Property title() As String
    Get
      Return m_title
    End Get
    Set(ByVal Value As String)
      m_title = Value
      ' Of all the setters here, only title calls Updated.
      Updated()
    End Set
  End Property

  Public Property seats() As Integer
    Get
      Return m_seats
    End Get
    Set(ByVal Value As Integer)
      m_seats = Value
    End Set
  End Property

End Class
