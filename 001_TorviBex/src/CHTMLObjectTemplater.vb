' Fills an HTML template for a single object, whose field hash comes from GetDataHash(0), by
' replacing each zzzFIELDzzz marker with that field's value. A field whose name matches an added
' collection templater is read as a ":::"-separated ID list and rendered through that templater.
' Other fields are HTML-encoded and their line breaks turned into BR tags. Hooks run in a fixed
' order: the data callback before substitution, the per-field callback on each value, and the main
' callback last. SetObject must be called before GetHTML.
Imports DBaseObject

Public Class CHTMLObjectTemplater
    ''' <summary>
    ''' Nested collection templaters, matched to fields by their name property.
    ''' </summary>
    Private m_object_pairs As New Collection
    Private m_object As CBasicObject
    Private m_template As String = ""
    ''' <summary>
    ''' Per-field post-processors keyed by field name; AddCallback overwrites an earlier one with
    ''' the same name.
    ''' </summary>
    Private m_callbacks As New Hashtable
    Private m_main_callback As CallbackMain
    Private m_data_callback As CallbackMain

    Public Delegate Function Callback(ByVal value As String, ByRef data_hash As Hashtable) As String
    Public Delegate Function CallbackMain(ByVal value As String, ByRef data_hash As Hashtable, ByVal obj As CBasicObject) As String

    Public Sub New(ByVal template As String)
        m_template = template
    End Sub

    Public Function GetHTML() As String
        Dim f_template As String = m_template
        Dim ret As String = ""
        Dim data_dic As Hashtable
        Dim data_field As String
        Dim data_value As String
        Dim found_critical As Boolean = False
        Dim found_this_pass As Boolean = False
        ' Nothing signals no output; the collection templater then skips this object.
        If f_template = "" Then Return Nothing
        If m_object Is Nothing Then Return Nothing
        data_dic = m_object.GetDataHash(0)
        ' The data callback runs before any marker is replaced, so it can still add or rewrite
        ' markers in the template it returns.
        If m_data_callback IsNot Nothing Then
            f_template = m_data_callback.Invoke(f_template, data_dic, m_object)
        End If
        For Each de As DictionaryEntry In data_dic
            data_field = de.Key
            data_value = de.Value
            ret = data_value
            found_this_pass = False
            For Each ht As CHTMLCollectionTemplater In m_object_pairs
                If ht.name = data_field And data_value IsNot Nothing Then
                    ret = ""
                    found_this_pass = True
                    Dim i As Integer = 0
                    Dim tmp_objects As Integer()
                    ' "3:::7" gives pieces {"3","7"}, which become IDs 3 and 7; each non-empty
                    ' piece is converted to Integer, so the pieces must be numeric.
                    Dim arr() As String = Split(data_value, ":::")

                    If arr.Length > 0 Then
                        ReDim tmp_objects(arr.Length - 1)
                        For Each s As String In arr
                            If s <> "" Then
                                tmp_objects(i) = s
                                i += 1
                            End If
                        Next
                    End If

                    ht.SetObjectList(tmp_objects)
                    ret = ht.GetHTML
                    ' A critical nested list that renders nothing, or whose field is Nothing,
                    ' blanks the whole template below.
                    If ht.critical_for_parent_display And ret = "" Then found_critical = True
                ElseIf ht.name = data_field And data_value Is Nothing Then
                    If ht.critical_for_parent_display Then found_critical = True
                End If
            Next
            ' Nested output is already HTML, so only plain field values are encoded; the per-field
            ' callback then sees the encoded text.
            If Not found_this_pass Then ret = FormatHTML(System.Net.WebUtility.HtmlEncode(ret))
            If m_callbacks.Contains(data_field) Then
                Dim f As CHTMLObjectTemplater.Callback
                f = m_callbacks(data_field)
                ret = f.Invoke(ret, data_dic)
            End If
            f_template = f_template.Replace("zzz" & data_field & "zzz", ret)
        Next
        ' Blanking happens before the main callback, so that callback receives "" and may still
        ' return its own output.
        If found_critical Then f_template = ""
        If m_main_callback IsNot Nothing Then
            f_template = m_main_callback.Invoke(f_template, data_dic, m_object)
        End If
        Return f_template
    End Function

    Public Sub Add(ByRef htmlt As CHTMLCollectionTemplater)
        m_object_pairs.Add(htmlt)
    End Sub

    Public Sub AddCallback(ByVal name As String, ByVal cb As CHTMLObjectTemplater.Callback)
        m_callbacks(name) = cb
    End Sub

    Public Sub SetDataCallback(ByVal cb As CHTMLObjectTemplater.CallbackMain)
        m_data_callback = cb
    End Sub

    Public Sub SetMainCallback(ByVal cb As CHTMLObjectTemplater.CallbackMain)
        m_main_callback = cb
    End Sub

    ''' <summary>
    ''' The collection templater calls this once per item, so this templater renders only the object
    ''' it was given last.
    ''' </summary>
    Public Sub SetObject(ByRef obj As CBasicObject)
        m_object = obj
    End Sub

    ''' <summary>
    ''' Each line end (CR LF, or the lone LF that Mono's text boxes give) becomes a CR, and every CR
    ''' a &lt;BR&gt;: "a" CR LF "b" and "a" LF "b" both give "a&lt;BR&gt;b".
    ''' </summary>
    Public Shared Function FormatHTML(ByVal html As String) As String
        If html Is Nothing Then Return Nothing
        html = html.Replace(ChrW(13) & ChrW(10), ChrW(13)).Replace(ChrW(10), ChrW(13))
        html = html.Replace(ChrW(13), "<BR>")
        Return html
    End Function

    Public Property template() As String
        Get
            Return m_template
        End Get
        Set(ByVal value As String)
            m_template = value
        End Set
    End Property
End Class
