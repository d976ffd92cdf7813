' Renders one HTML fragment for a list of objects by passing each object in turn to a single
' shared object templater and joining the non-empty results. The objects are either the IDs in
' m_objects, looked up in m_main_collection, or the whole collection when no ID list is set. The
' joined text replaces the zzzDATAzzz marker in m_template, or is returned bare when the template
' is empty. With the critical flag set, a list that renders nothing gives an empty string, which
' the owning object templater uses to blank its whole output.
Imports DBaseObject

Public Class CHTMLCollectionTemplater
    ''' <summary>
    ''' IDs are looked up here, so this must be assigned by the collection constructor or
    ''' SetCollection before GetHTML runs, even when an ID list is set.
    ''' </summary>
    Private m_main_collection As CBasicCollection
    Private m_object_template As CHTMLObjectTemplater
    Private m_template As String
    Private m_objects As Integer()
    Private m_name As String
    Private m_critical_for_parent_display As Boolean = False

    Public Sub New(ByVal name As String, ByVal template As String, ByVal objects As Integer(), ByRef templater As CHTMLObjectTemplater, ByVal critical_for_parent_display As Boolean)
        m_name = name
        m_template = template
        m_object_template = templater
        m_objects = objects
        m_critical_for_parent_display = critical_for_parent_display
    End Sub
    Public Sub New(ByVal name As String, ByVal template As String, ByVal col As CBasicCollection, ByRef templater As CHTMLObjectTemplater, ByVal critical_for_parent_display As Boolean)
        m_name = name
        m_template = template
        m_object_template = templater
        m_main_collection = col
        m_critical_for_parent_display = critical_for_parent_display
    End Sub

    Public Function GetHTML() As String
        Dim ret As String
        Dim obj As CBasicObject
        Dim sb As New System.Text.StringBuilder
        Dim id As Integer
        Dim did_data As Boolean = False
        Dim tmp_col As New CBasicCollection
        Dim tmp_data As String = ""
        ' An ID list takes precedence over the collection; the collection's own order is used only
        ' when m_objects is Nothing.
        If m_objects IsNot Nothing Then
            For Each id In m_objects
                obj = m_main_collection.GetFromID(id)
                tmp_col.Add(obj)
            Next
        Else
            tmp_col = m_main_collection
        End If
        ' The same templater is rebound to each object, so whatever object it held before is
        ' replaced by the last one rendered.
        For Each obj In tmp_col
            m_object_template.SetObject(obj)
            tmp_data = m_object_template.GetHTML
            ' In Visual Basic, Nothing compares equal to "", so objects the templater returns
            ' Nothing for are skipped and do not set did_data.
            If tmp_data <> "" Then
                sb.Append(tmp_data)
                did_data = True
            End If
        Next
        If m_template = "" Then
            ret = sb.ToString
        Else
            ret = m_template.Replace("zzzDATAzzz", sb.ToString)
        End If
        ' With template "<ul>zzzDATAzzz</ul>" and no item output, the result is "" rather than
        ' "<ul></ul>".
        If m_critical_for_parent_display And sb.ToString = "" Then ret = ""
        If m_critical_for_parent_display And Not did_data Then ret = ""
        Return ret
    End Function

    Public Sub SetCollection(ByVal col As CBasicCollection)
        m_main_collection = col
    End Sub
    Public Sub SetCHTMLObjectTemplater(ByRef templater As CHTMLObjectTemplater)
        m_object_template = templater
    End Sub
    Public Sub SetObjectList(ByVal objects As Integer())
        m_objects = objects
    End Sub

    Public Property template() As String
        Get
            Return m_template
        End Get
        Set(ByVal value As String)
            m_template = value
        End Set
    End Property

    Public Property name() As String
        Get
            Return m_name
        End Get
        Set(ByVal value As String)
            m_name = value
        End Set
    End Property

    Public Property critical_for_parent_display() As Boolean
        Get
            Return m_critical_for_parent_display
        End Get
        Set(ByVal value As Boolean)
            m_critical_for_parent_display = value
        End Set
    End Property
End Class
