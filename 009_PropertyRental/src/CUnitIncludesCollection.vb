' Defines a collection of named unit feature entries, each a CUnitInclude with a name and a
' checked flag that are both tagged for XML export. AddInclude builds an entry from a name and
' adds it. Because ToString returns the name, any control that displays the object shows that
' name.
Imports System
Imports DBaseObject
Public Class CUnitIncludesCollection
  Inherits CBasicCollection

  Public Sub New()
    m_base_object_type = GetType(CUnitInclude)
  End Sub

  ''' <summary>
  ''' The new entry starts with checked False. Names are not checked for duplicates.
  ''' </summary>
  Public Sub AddInclude(ByVal name As String)
    Dim feature As New CUnitInclude
    feature.name = name
    Add(feature)
  End Sub

  Public Class CUnitInclude
    Inherits CBasicObject

    <XMLExportAttribute("NAME", XMLExportAttribute.EXPORT_TYPE.XT_STRING)> Private m_name As String
    <XMLExportAttribute("CHECKED", XMLExportAttribute.EXPORT_TYPE.XT_BOOLEAN)> Private m_checked As Boolean

    Public Overrides Function ToString() As String
      Return m_name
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

    Public Property [checked]() As Boolean
      Get
        Return m_checked
      End Get
      Set(ByVal Value As Boolean)
        m_checked = Value
      End Set
    End Property
  End Class

End Class
