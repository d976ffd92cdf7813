' Gives each object a process-wide numeric id and moves its marked fields to and from XML and
' local files. On save, GetDataHash reads every field tagged with XMLExportAttribute by reflection
' and flattens it into a name-to-text Hashtable, and GetXML builds XML from that table. On load,
' LoadXML finds the NEW/MAIN node, Node2Hash turns its children into a table keyed by upper-cased
' name, and LoadHash writes each value back into its field before calling Validator. Updated
' passes a change on to every collection registered through SetMyCollection and raises changed,
' unless SuspendUpdate has been called.
Imports CalleVo.RESULTS

Public Class CBasicObject


#Region " Class member variables "

    ''' <summary>
    ''' Exported under the name "ID". LoadHash treats that name specially, so the shared id counter
    ''' stays ahead of any id read from a file.
    ''' </summary>
    <XMLExportAttribute("ID", XMLExportAttribute.EXPORT_TYPE.EX_INTEGER)> Protected m_id As Integer

    ''' <summary>
    ''' Shared by every instance of this class and all its subclasses, so ids are unique across the
    ''' whole process, not per type.
    ''' </summary>
    Private Shared m_id_counter As Integer

    Protected m_key As Integer

    Protected m_image_index As Integer

    Protected m_version As Integer

    ''' <summary>
    ''' Holds the CBasicCollection objects this object was added to. Updated walks this list, so a
    ''' collection only hears about changes after it has called SetMyCollection.
    ''' </summary>
    Protected m_my_collections As New Collection

    ''' <summary>
    ''' While True, Updated returns at once, so neither the collections nor the changed event are
    ''' notified.
    ''' </summary>
    Protected m_suspend_update As Boolean = False

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Each new object takes the next counter value. For example, after three objects have been
    ''' built, the fourth gets id 4.
    ''' </summary>
    Sub New()
        m_id_counter = m_id_counter + 1
        m_id = m_id_counter
    End Sub
#End Region

#Region " Accessors "
    ''' <summary>
    ''' Defaults to ToString, so subclasses that override neither give the type name.
    ''' </summary>
    Overridable ReadOnly Property Text() As String
        Get
            Return Me.ToString
        End Get
    End Property

    Public Event changed()

    Public Property id() As Integer
        Get
            Return m_id
        End Get
        Set(ByVal Value As Integer)
            m_id = Value
            RaiseEvent changed()
        End Set
    End Property

    Public Property image_index() As Integer
        Get
            Return m_image_index
        End Get
        Set(ByVal Value As Integer)
            m_image_index = Value
            RaiseEvent changed()
        End Set
    End Property

    ''' <summary>
    ''' Unlike id and image_index, setting version raises no changed event.
    ''' </summary>
    Public Property version() As Integer
        Get
            Return m_version
        End Get
        Set(ByVal Value As Integer)
            m_version = Value
        End Set
    End Property

    ' Removes itself from the database
    Overridable Sub Remove()

    End Sub

    ' Retrieves a specific data item by key
    Overridable Function GetData(ByVal key As String) As String
    End Function
#End Region

#Region " Public Methods "

    ' sets all the object data from xml
    Overridable Function LoadXML(ByVal in_data As String) As result_struct
        Dim retval As result_struct
        Try
            Dim xmldoc As New Xml.XmlDocument
            Dim xmlnode As Xml.XmlNode

            ' Stops the parser from resolving external resources such as a DTD while loading the
            ' text.
            xmldoc.XmlResolver = Nothing
            xmldoc.LoadXml(in_data)
            ' get all my node
            xmlnode = xmldoc.SelectSingleNode("//NEW" & "/" & "MAIN")
            ' If there is no NEW/MAIN node, SelectSingleNode gives Nothing and Node2Hash throws on
            ' it. The Catch then turns that into an XML_ERROR result with the exception text.
            retval = LoadNode(xmlnode)
        Catch e As Exception
            retval.code = RESULT_CODES.XML_ERROR
            retval.details = e.ToString
        End Try
        Return retval
    End Function


    ''' <summary>
    ''' Fields whose name is missing from data_hash read as Nothing, so most types convert that to
    ''' an empty or zero value. Any conversion that throws leaves just that field unchanged and
    ''' moves on to the next attribute.
    ''' </summary>
    Overridable Function LoadHash(ByVal data_hash As Hashtable) As result_struct
        ' Gets instance fields of the runtime type, public and non-public. This includes protected
        ' base fields such as m_id, so subclasses only need to tag their own fields.
        Dim myfields() As Reflection.FieldInfo = Me.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
        Dim fld As Reflection.FieldInfo
        For Each fld In myfields
            Try
                Dim attributes() As Object = fld.GetCustomAttributes(True)
                Dim attr As Attribute
                For Each attr In attributes
                    Try
                        Dim mattr As XMLExportAttribute
                        ' Attributes that are not XMLExportAttribute fail this cast. The inner
                        ' Catch skips them silently.
                        mattr = attr ' debug point
                        Select Case mattr.m_type
                            Case XMLExportAttribute.EXPORT_TYPE.EX_BOOLEAN

                                Dim val As Boolean
                                ' Any text other than "TRUE" or "FALSE", including a missing
                                ' entry, leaves val at its default of False.
                                If data_hash(mattr.m_name) = "TRUE" Then val = True
                                If data_hash(mattr.m_name) = "FALSE" Then val = False
                                fld.SetValue(Me, val)

                            Case XMLExportAttribute.EXPORT_TYPE.EX_COLLECTION

                                Dim output As New Collection
                                ' Items are joined with ":::", so an item containing that text
                                ' comes back as several items. An empty list is saved as no text
                                ' and comes back empty.
                                Dim data() As String = Split(CXML.MXML.URLDecode(CStr(data_hash(mattr.m_name))), ":::")
                                ' The check is needed because Split on an empty string returns one
                                ' empty item, which would otherwise give a collection holding "".
                                If CStr(data_hash(mattr.m_name)) = "" Then data = New String() {}
                                Dim item As String
                                For Each item In data
                                    output.Add(item)
                                Next
                                fld.SetValue(Me, output)
                            Case XMLExportAttribute.EXPORT_TYPE.EX_INTEGER_COLLECTION

                                Dim output As New Collection
                                ' No empty-text check here: Split returns one "" item, CInt("")
                                ' throws, and the catch leaves the field as it was rather than
                                ' setting an empty collection.
                                Dim data() As String = Split(CXML.MXML.URLDecode(CStr(data_hash(mattr.m_name))), ":::")
                                Dim item As String
                                For Each item In data
                                    output.Add(CInt(item))
                                Next
                                fld.SetValue(Me, output)
                            Case XMLExportAttribute.EXPORT_TYPE.EX_HASH_INTEGER
                                Dim output As New Hashtable
                                ' The text "3|a:::5|b:::" gives keys 3 and 5 with values "a" and
                                ' "b". The trailing ":::" written by GetDataHash yields a final
                                ' empty entry, which the If skips.
                                Dim data() As String = Split(CXML.MXML.URLDecode(CStr(data_hash(mattr.m_name))), ":::")
                                Dim entry As String
                                For Each entry In data
                                    If entry <> "" Then
                                        Try
                                            ' Only el(0) and el(1) are read, so "1|x|y" stores
                                            ' "x". An entry without "|" or with a non-numeric key
                                            ' throws and is dropped alone, not the whole table.
                                            Dim el() As String = Split(entry, "|")
                                            Dim hkey As Integer = CInt(el(0))
                                            Dim hvalue As String = el(1)
                                            output(hkey) = hvalue
                                        Catch e As Exception
                                        End Try
                                    End If
                                Next
                                fld.SetValue(Me, output)

                            Case XMLExportAttribute.EXPORT_TYPE.EX_HASH

                                Dim output As New Hashtable
                                Dim data() As String = Split(CXML.MXML.URLDecode(CStr(data_hash(mattr.m_name))), ":::")
                                Dim entry As String
                                For Each entry In data
                                    If entry <> "" Then
                                        Try
                                            Dim el() As String = Split(entry, "|")
                                            ' Same format as EX_HASH_INTEGER, but keys stay
                                            ' strings, so "3|a" is stored under the key "3", not
                                            ' the number 3.
                                            Dim hkey As String = el(0)
                                            Dim hvalue As String = el(1)
                                            output(hkey) = hvalue
                                        Catch e As Exception
                                        End Try
                                    End If
                                Next
                                fld.SetValue(Me, output)


                            Case XMLExportAttribute.EXPORT_TYPE.EX_INTEGER

                                Dim val As Integer
                                val = CInt(data_hash(mattr.m_name))
                                fld.SetValue(Me, val)
                                ' reset the id counter if this is greater than the current id counter
                                If mattr.m_name = "ID" Then
                                    ' For example, if the counter is 4 and the loaded ID is 10,
                                    ' the counter becomes 10, so the next New gives 11 and never
                                    ' repeats a loaded id.
                                    If val > m_id_counter Then m_id_counter = val
                                End If

                            Case XMLExportAttribute.EXPORT_TYPE.EX_STRING

                                Dim val As String
                                ' Only string, collection and hash values are URL-decoded.
                                ' Integer, long, boolean and decimal text is converted directly.
                                val = CXML.MXML.URLDecode(CType(data_hash(mattr.m_name), String))
                                fld.SetValue(Me, val)

                            Case XMLExportAttribute.EXPORT_TYPE.EX_LONG

                                Dim val As Long
                                val = CLng(data_hash(mattr.m_name))
                                fld.SetValue(Me, val)

                            Case XMLExportAttribute.EXPORT_TYPE.EX_INTEGER_ARRAY

                            Case XMLExportAttribute.EXPORT_TYPE.EX_DECIMAL

                                Dim val As Decimal
                                ' An empty or missing entry gives 0 instead of letting CDec throw
                                ' and leave the field unchanged.
                                If data_hash(mattr.m_name) = "" Then
                                    val = 0.0
                                Else
                                    val = CDec(data_hash(mattr.m_name))
                                End If

                                fld.SetValue(Me, val)

                        End Select
                    Catch e As Exception
                    End Try
                Next
            Catch e As Exception
            End Try
        Next
        ' Runs after every field has been set, so a subclass override can check values that depend
        ' on each other.
        Return Validator()
    End Function

    Overridable Function LoadNode(ByRef node As Xml.XmlNode) As result_struct
        Dim mydata As Hashtable = Node2Hash(node)
        Return LoadHash(mydata)
    End Function


    ''' <summary>
    ''' Only direct child elements are read, and later children with the same upper-cased name
    ''' overwrite earlier ones. Attributes are ignored.
    ''' </summary>
    Protected Function Node2Hash(ByRef node As Xml.XmlNode) As Hashtable
        ' collect all data values
        Dim data As New Hashtable
        Dim n As Xml.XmlNode
        For Each n In node.ChildNodes()
            ' Upper-casing makes the lookup match the attribute names LoadHash uses, such as "ID"
            ' and "TRUE"/"FALSE" style values, whatever case the XML uses.
            data(UCase(n.Name)) = n.InnerText
        Next
        Return data
    End Function

    Overridable ReadOnly Property key() As Integer
        Get
            Return m_key
        End Get
    End Property

    ''' <summary>
    ''' The version argument is passed through to GetDataHash, which ignores it here. Subclass
    ''' overrides may use it.
    ''' </summary>
    Overridable Function GetXML(Optional ByVal version As Integer = 0) As String
        GetXML = CXML.MXML.BuildXML(GetDataHash(version), "")
    End Function

    Overridable Function GetDataHash(Optional ByVal version As Integer = 0) As Hashtable
        ' starts out by getting all the fields marked as exported
        Dim myfields() As Reflection.FieldInfo = Me.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
        Dim output As Hashtable = New Hashtable
        Dim fld As Reflection.FieldInfo
        For Each fld In myfields
            Try
                Dim attributes() As Object = fld.GetCustomAttributes(True)
                Dim attr As Attribute
                For Each attr In attributes
                    Try
                        Dim mattr As XMLExportAttribute
                        mattr = attr ' debug point
                        Select Case mattr.m_type
                            Case XMLExportAttribute.EXPORT_TYPE.EX_BOOLEAN
                                ' Written as "TRUE"/"FALSE", the exact text LoadHash compares
                                ' against.
                                If CBool(fld.GetValue(Me)) Then
                                    output(mattr.m_name) = "TRUE"
                                Else : output(mattr.m_name) = "FALSE"
                                End If

                            Case XMLExportAttribute.EXPORT_TYPE.EX_INTEGER_COLLECTION

                                Dim data As New System.Text.StringBuilder()
                                Dim mc As Collection = CType(fld.GetValue(Me), Collection)
                                Dim item As Object
                                If mc IsNot Nothing Then
                                    If mc.Count > 0 Then
                                        For Each item In mc
                                            data.Append(CType(item, String) & ":::")
                                        Next
                                        ' The final three characters, the trailing ":::", are cut
                                        ' off. So {"a","b"} becomes "a:::b", and LoadHash splits
                                        ' it back into two items.
                                        output(mattr.m_name) = Left(data.ToString, Len(data.ToString) - 3)

                                    Else : output(mattr.m_name) = Nothing
                                    End If
                                End If

                            Case XMLExportAttribute.EXPORT_TYPE.EX_COLLECTION

                                Dim data As New System.Text.StringBuilder()
                                Dim mc As Collection = CType(fld.GetValue(Me), Collection)
                                Dim item As Object
                                If mc IsNot Nothing Then
                                    If mc.Count > 0 Then
                                        For Each item In mc
                                            data.Append(CType(item, String) & ":::")
                                        Next
                                        output(mattr.m_name) = Left(data.ToString, Len(data.ToString) - 3)

                                    Else : output(mattr.m_name) = Nothing
                                    End If
                                End If

                            Case XMLExportAttribute.EXPORT_TYPE.EX_HASH
                                Dim data As New System.Text.StringBuilder()
                                Dim mc As Hashtable = CType(fld.GetValue(Me), Hashtable)
                                If mc IsNot Nothing Then
                                    If mc.Count > 0 Then
                                        Dim de As DictionaryEntry
                                        For Each de In mc
                                            ' Keys and values are joined with "|" and each pair
                                            ' ends in ":::", with the trailing separator kept. An
                                            ' empty table stores Nothing.
                                            data.Append(CType(de.Key, String) & "|" & CType(de.Value, String) & ":::")
                                        Next
                                        output(mattr.m_name) = data.ToString
                                    Else : output(mattr.m_name) = Nothing
                                    End If
                                End If

                            Case XMLExportAttribute.EXPORT_TYPE.EX_HASH_INTEGER
                                Dim data As New System.Text.StringBuilder()
                                Dim mc As Hashtable = CType(fld.GetValue(Me), Hashtable)
                                ' Unlike EX_HASH, an empty table is still written, as empty text.
                                ' A field holding Nothing stores Nothing.
                                If mc IsNot Nothing Then
                                    Dim de As DictionaryEntry
                                    For Each de In mc
                                        data.Append(CType(de.Key, String) & "|" & CType(de.Value, String) & ":::")
                                    Next
                                    output(mattr.m_name) = data.ToString
                                Else : output(mattr.m_name) = Nothing
                                End If

                            Case XMLExportAttribute.EXPORT_TYPE.EX_INTEGER
                                ' CInt on Nothing gives 0, so an unset boxed value is written as
                                ' "0".
                                output(mattr.m_name) = CStr(CInt(fld.GetValue(Me)))

                            Case XMLExportAttribute.EXPORT_TYPE.EX_STRING
                                ' Strings are stored as they are. Any encoding that LoadHash's
                                ' URLDecode reverses has to come from the XML builder.
                                output(mattr.m_name) = CType(fld.GetValue(Me), String)

                            Case XMLExportAttribute.EXPORT_TYPE.EX_LONG
                                output(mattr.m_name) = CStr(CLng(fld.GetValue(Me)))
                            Case XMLExportAttribute.EXPORT_TYPE.EX_INTEGER_ARRAY

                            Case XMLExportAttribute.EXPORT_TYPE.EX_DECIMAL
                                output(mattr.m_name) = CStr(CDec(fld.GetValue(Me)))
                        End Select
                    Catch e As Exception
                    End Try
                Next
            Catch e As Exception
            End Try
        Next
        Return output
    End Function

    ' every param should understand how to validate itself
    Overridable Function Validator() As result_struct
        ' Returns a default result_struct, which callers such as LoadXML and Load pass back as
        ' success. Subclasses override this to report problems.
        Dim retval As result_struct
        Return retval
    End Function

    Overridable Sub Updated()
        ' Suspended updates are not queued. ResumeUpdate does not replay them, so the caller must
        ' call Updated itself afterwards.
        If m_suspend_update Then Exit Sub

        Dim c As CBasicCollection
        ' Every collection notified here was registered by SetMyCollection. Adding the object to
        ' the same collection twice notifies it twice.
        For Each c In m_my_collections
            Call c.Updated()
        Next

        RaiseEvent changed()
    End Sub

    ''' <summary>
    ''' Useful around bulk changes so that collections and listeners see a single Updated call after
    ''' ResumeUpdate.
    ''' </summary>
    Public Sub SuspendUpdate()
        m_suspend_update = True
    End Sub

    Public Sub ResumeUpdate()
        m_suspend_update = False
    End Sub

    'This is called by the collection when added...
    Public Sub SetMyCollection(ByVal cbc As CBasicCollection)
        ' Nothing prevents duplicates: each call appends, so each registration causes one Updated
        ' call on that collection.
        m_my_collections.Add(cbc)
    End Sub

    'Caled by the collection when you remove me from a collection
    Public Sub UnSetMyCollection(ByVal cbc As CBasicCollection)

    End Sub

    ' Loads function from a local file
    Function Load(ByVal filename As String) As result_struct
        Dim vhandle As Short
        Dim xmldata As String
        Dim retval As result_struct

        xmldata = ""
        ' FreeFile gives the next unused file number for the FileOpen, EOF and InputString calls
        ' below.
        vhandle = FreeFile()

        ' Every early exit jumps to exitload, so Updated still runs and listeners are notified
        ' even when nothing was loaded.
        If filename Is Nothing Then
            retval.code = RESULT_CODES.FAILURE_ILLEGAL_ARGUMENT
            retval.details = "filename is nothing"
            GoTo exitload
        End If

        If filename.Length = 0 Then
            retval.code = RESULT_CODES.FAILURE_ILLEGAL_ARGUMENT
            retval.details = "filename is blank"
            GoTo exitload
        End If

        Dim file_length As Integer

        Try
            ' FileLen throws if the file is missing, which the Catch reports as
            ' FAILURE_ILLEGAL_ARGUMENT.
            file_length = FileLen(filename)
            If file_length = 0 Then
                retval.code = RESULT_CODES.FAILURE_ILLEGAL_ARGUMENT
                retval.details = "The file is blank"
                GoTo exitload
            End If
            ' open the file
            FileOpen(vhandle, filename, OpenMode.Input)
            ' get the input
            Do Until EOF(vhandle)
                ' Asks for file_length characters at once, so the whole file is normally read in
                ' one pass and EOF ends the loop.
                xmldata = InputString(vhandle, file_length)
            Loop
            ' close the file
            FileClose(vhandle)
        Catch e As Exception
            FileClose(vhandle)
            retval.code = RESULT_CODES.FAILURE_ILLEGAL_ARGUMENT
            retval.details = e.ToString
        End Try

        ' The result from parsing the read text replaces retval, so it is what the caller sees on
        ' this path.
        retval = LoadXML(xmldata)

exitload:
        ' Runs after loading so the registered collections and changed listeners see the new field
        ' values.
        Updated()
        Return retval
    End Function

    ' saves function to a local file
    Function Save(ByVal filename As String) As result_struct
        Dim vhandle As Integer
        Dim xmldata As String
        Dim retval As result_struct

        ' build the xml

        xmldata = ""

        xmldata = GetXML()
        ' Wraps the field XML in a NEW element, which is the root LoadXML searches under when the
        ' file is read back by Load.
        xmldata = CXML.MXML.AssembleXML("NEW", xmldata, "", "")

        Try
            ' The file is opened for output, so any existing file of that name is replaced.
            vhandle = FreeFile()
            ' open the file
            FileOpen(vhandle, filename, OpenMode.Output)
            ' write the xml to the file
            PrintLine(vhandle, xmldata)
            ' close the file
            FileClose(vhandle)
        Catch e As Exception
            FileClose(vhandle)
            retval.code = RESULT_CODES.FAILURE_ILLEGAL_ARGUMENT
            retval.details = e.ToString
        End Try
        Return retval
    End Function

#End Region

End Class
