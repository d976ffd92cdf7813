' Keyed store of CBasicObject elements by integer id, with a parallel position index so the
' elements can be walked by ordinal, exported to XML and reloaded. Add stamps each element with a
' collection-wide counter that grows by one per insert or replacement, and GetXML uses those
' stamps to export only elements changed after a given version, which is how engines sync
' incrementally. Load reads a file and feeds LoadXML, which creates instances of
' m_base_object_type, lets each parse its node and inserts them through Add while notifications
' are held back. changed fires after each Add unless DelayUpdate is on, and once when it is
' switched off.
Option Explicit On

Imports System.xml
Imports CXML
Imports CalleVo.RESULTS
Imports TaskIMDataTypes


Public Class CBasicCollection
    Implements ICollection


    Public Event changed()
    ''' <summary>
    ''' Maps element id to its position; GetFromID uses it to decide whether an id exists.
    ''' </summary>
    Protected m_key_hash As Hashtable = New Hashtable()
    Protected m_columns As ArrayList = New ArrayList()
    ''' <summary>
    ''' Primary store: element id to CBasicObject.
    ''' </summary>
    Protected m_collection As Hashtable = New Hashtable()
    ''' <summary>
    ''' Maps position 0..m_index_counter-1 to element id; GetIndex and the enumerator walk through
    ''' it.
    ''' </summary>
    Protected m_index_hash As Hashtable = New Hashtable()
    ''' <summary>
    ''' Next free position; RebuildIndex resets it to the element count after a removal.
    ''' </summary>
    Protected m_index_counter As Integer
    ''' <summary>
    ''' Last version stamp handed out; starting at 0 means the first stamped element gets 1.
    ''' </summary>
    Protected m_version As Integer = 0
    ''' <summary>
    ''' Must be set before LoadXML or CBaseEngine.Add create elements, and needs a public
    ''' parameterless constructor.
    ''' </summary>
    Protected m_base_object_type As Type
    ''' <summary>
    ''' While True, Updated raises nothing, so a bulk load yields one changed event instead of one
    ''' per element.
    ''' </summary>
    Protected m_delay_update As Boolean = False


    ''' <summary>
    ''' Starts before the first element; each MoveNext steps one ordinal and Current reads through
    ''' GetIndex, so elements come in position order, not hash order.
    ''' </summary>
    Public Class BaseCollectionEnumerator
        Implements IEnumerator

        Private m_base_collection As CBasicCollection
        Private m_Pos As Integer

        Public ReadOnly Property Current() As Object Implements IEnumerator.Current
            Get
                ' Count is read on each access, so removing elements during a walk shifts what
                ' later positions yield.
                If (m_Pos < 0) Or _
                    (m_Pos > m_base_collection.Count - 1) Then _
                    Throw New _
                    InvalidOperationException()
                Return m_base_collection.GetIndex(m_Pos)
            End Get
        End Property

        Public Function MoveNext() As Boolean Implements _
        IEnumerator.MoveNext
            m_Pos += 1
            Return (m_Pos >= 0) And _
            (m_Pos < m_base_collection.Count)
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            m_Pos = -1
        End Sub

        Public Sub New(ByVal col As CBasicCollection)
            m_base_collection = col
            m_Pos = -1
        End Sub

    End Class

    ''' <summary>
    ''' Version 0 exports everything; otherwise only later stamps. Example: elements at versions 3,
    ''' 7 and 9 give only the one at 9 for GetXML(7).
    ''' </summary>
    Public Overridable Function GetXML(Optional ByVal version As Integer = 0) As String

        Dim [cobj] As CBasicObject
        Dim xml As String
        Dim sb As New System.Text.StringBuilder


        For Each [cobj] In Me
            If [cobj].version > version Or version = 0 Then
                sb.Append("<ELEM>" & vbCrLf)
                sb.Append([cobj].GetXML(0))
                sb.Append(vbCrLf)
                sb.Append("</ELEM>")
                sb.Append(vbCrLf)
            End If
        Next [cobj]

        xml = sb.ToString
        xml = MXML.AssembleXML("COLLECTION", xml, "")

        Return xml
    End Function

    ''' <summary>
    ''' Resetting the version to 0 makes the next sync request ask for everything.
    ''' </summary>
    Public Sub Clear()
        m_key_hash.Clear()
        m_collection.Clear()
        m_index_hash.Clear()
        m_index_counter = 0
        m_version = 0
    End Sub

    ''' <summary>
    ''' Every ELEM node becomes one element passed to Add, so existing ids are replaced and new ones
    ''' appended; a parse exception yields RES_FAILURE_EXCEPTION with the exception text in details.
    ''' </summary>
    Public Overridable Function LoadXML(ByVal in_xml As String, Optional ByVal overwrite As Boolean = False) As result_struct

        Dim xml_nodes As XmlNodeList
        Dim xml_node As XmlNode
        Dim xml_doc As XmlDocument
        Dim new_object As Object
        Dim e As Exception
        Dim o As CBasicObject
        Dim result As result_struct
        Dim node_result As result_struct

        Try
            xml_doc = New XmlDocument
            xml_doc.XmlResolver = Nothing
            xml_doc.LoadXml(in_xml)

            ' A document without ELEM nodes under MAIN under COLLECTION adds nothing but still
            ' raises one changed event.
            xml_nodes = xml_doc.SelectNodes("//COLLECTION/MAIN/ELEM")

            Debug.WriteLine(xml_nodes.Count)
            ' Held back so the loop gives a single changed event, raised right after it.
            m_delay_update = True
            For Each xml_node In xml_nodes

                new_object = New Object
                new_object = Activator.CreateInstance(m_base_object_type)

                ' An object that fails its validation is still added, and the failure is returned.
                node_result = new_object.LoadNode(xml_node)
                If node_result.code <> RESULT_CODES.RES_NO_ERROR Then result = node_result
                Add(CType(new_object, CBasicObject))
            Next xml_node
            m_delay_update = False
            Updated()
        Catch e
            result.code = RESULT_CODES.RES_FAILURE_EXCEPTION
            result.details = e.ToString
        Finally
            ' Clears the flag even when parsing throws, so later Adds notify again.
            m_delay_update = False
        End Try
        Return result

    End Function


    ''' <summary>
    ''' Display column registered by AddColumn; the collection only keeps these in m_columns.
    ''' </summary>
    Structure COLUMN_DESCRIPTOR
        Public name As String
        Public text As String
        Public visible As Boolean
        Public width As Integer
        Public data_type As Type
    End Structure

    ReadOnly Property columns() As ArrayList
        Get
            Return m_columns
        End Get
    End Property


    ''' <summary>
    ''' Inserts or replaces by id, stamping the next version either way. Example: at version 4,
    ''' re-adding id 17 stamps it 5 and replaces the stored object in its existing position; a new
    ''' id 18 would take the next position and be linked back through SetMyCollection.
    ''' </summary>
    Public Overridable Function Add(ByRef value As CBasicObject) As result_struct

        Dim result As result_struct


        If value Is Nothing Then
            result.code = RESULT_CODES.RES_GENERAL_FAILURE
            result.details = "No Value"
            Return result
        End If

        m_version += 1
        value.version = m_version

        If m_collection.Contains(value.id) Then
            m_collection(value.id) = value
            Updated()
        Else
            value.SetMyCollection(Me)
            m_collection.Add(value.id, value)
            m_index_hash(m_index_counter) = value.id
            m_key_hash(value.id) = m_index_counter
            m_index_counter += 1
            Updated()
        End If

    End Function

    ''' <summary>
    ''' Positions are renumbered 0..n-1 in the hash table's enumeration order, so any element's
    ''' position may change after a removal.
    ''' </summary>
    Private Sub RebuildIndex()
        Dim dh As DictionaryEntry

        m_index_counter = 0
        m_index_hash.Clear()

        For Each dh In m_collection
            m_index_hash(m_index_counter) = CType(dh.Key, Integer)
            m_index_counter += 1
        Next dh

    End Sub


    Public Sub AddColumn(ByVal name As String, ByVal text As String, ByVal visible As Boolean, ByVal data_type As Type, Optional ByVal width As Integer = 0)

        Dim col_desc As COLUMN_DESCRIPTOR

        col_desc.name = name
        col_desc.text = text
        col_desc.visible = visible
        col_desc.width = width
        col_desc.data_type = data_type

        m_columns.Add(col_desc)

    End Sub

    ''' <summary>
    ''' Every change notification passes through here, gated by m_delay_update.
    ''' </summary>
    Public Sub Updated()
        If Not m_delay_update Then
            RaiseEvent changed()
        End If
    End Sub

    ''' <summary>
    ''' Setting it to False raises changed once, flushing notifications held back meanwhile.
    ''' </summary>
    Property DelayUpdate() As Boolean
        Get
            Return m_delay_update
        End Get
        Set(ByVal Value As Boolean)
            m_delay_update = Value
            If Not Value Then
                Updated()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Errors come back as RES_FAILURE_EXCEPTION rather than being thrown.
    ''' </summary>
    Public Function Save(ByVal filename As String) As result_struct
        Dim hfile As Integer
        Dim result As result_struct
        Dim e As Exception
        Dim xml As String

        xml = ""
        ' The base export: CUnitCollection's GetXML keeps only units listed on TelneTia, which saving must not drop.
        xml = MyClass.GetXML
        Try
            hfile = FreeFile()
            FileOpen(hfile, filename, OpenMode.Output)
            PrintLine(hfile, xml)
            FileClose(hfile)
        Catch e
            result.code = RESULT_CODES.RES_FAILURE_EXCEPTION
            result.details = e.ToString
        End Try

        Return result

    End Function

    ''' <summary>
    ''' A Nothing or empty name and a zero-length file each give RES_FAILURE_EXCEPTION without
    ''' touching the elements; changed is raised at the end whatever the outcome.
    ''' </summary>
    Public Function Load(ByVal filename As String) As result_struct

        Dim in_file As Short
        Dim file_len As Integer
        Dim xml As String
        Dim result As result_struct
        Dim e As Exception

        xml = ""
        in_file = FreeFile()
        If filename Is Nothing Then
            result.code = RESULT_CODES.RES_FAILURE_EXCEPTION
            result.details = "filename is nothing"
        ElseIf filename.Length = 0 Then
            result.code = RESULT_CODES.RES_FAILURE_EXCEPTION
            result.details = "filename is blank"
        Else
            Try
                file_len = CInt(FileLen(filename))
                If file_len = 0 Then
                    result.code = RESULT_CODES.RES_FAILURE_EXCEPTION
                    result.details = "The file is blank"
                    Exit Try
                End If
                FileOpen(in_file, filename, OpenMode.Input)
                While Not EOF(in_file)
                    ' Requests the file's full length in one call, so the whole content lands in
                    ' xml.
                    xml = InputString(in_file, file_len)
                End While
                FileClose(in_file)
                ' Loading merges through Add, so elements already in memory with other ids stay.
                result = LoadXML(xml, True)
            Catch e
                FileClose(in_file)
                result.code = RESULT_CODES.RES_FAILURE_EXCEPTION
                result.details = e.ToString
            End Try
        End If

        Updated()
        Return result

    End Function

    Public ReadOnly Property base_object_type() As Type
        Get
            Return m_base_object_type
        End Get
    End Property


    ReadOnly Property version() As Integer
        Get
            ' Locks on the collection itself, the same object SyncRoot hands out.
            SyncLock Me
                Return m_version
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Ids unknown to m_key_hash give Nothing; the untyped return gives callers an Object.
    ''' </summary>
    Public Function GetFromID(ByVal id As Integer)

        Dim obj As Object

        If Not m_key_hash.Contains(id) Then
            Return Nothing
        End If
        Try
            obj = m_collection(id)
        Catch e As Exception
        End Try

        Return obj

    End Function

    ''' <summary>
    ''' Unknown positions give Nothing; the enumerator reads each element through here.
    ''' </summary>
    Public Overridable Function GetIndex(ByVal index As Integer)
        Dim obj As Object


        If Not m_index_hash.Contains(index) Then
            Return Nothing
        End If
        Try
            obj = m_collection(m_index_hash(index))
        Catch e As Exception
        End Try
        Return obj

    End Function


    Public Sub CopyTo(ByVal myArr As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
        Dim ua As Integer

    End Sub

    Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
        Get
            Return m_collection.Count
        End Get
    End Property

    Public Overridable Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return New BaseCollectionEnumerator(Me)
    End Function

    Public ReadOnly Property Keys() As ICollection
        Get
            Return m_collection.Keys
        End Get
    End Property

    Public ReadOnly Property Values() As ICollection
        Get
            Return m_collection.Values
        End Get
    End Property

    Public Function Contains(ByVal key As Integer) As Boolean

        Return m_collection.Contains(key)
    End Function


    ''' <summary>
    ''' The element is detached first with UnSetMyCollection and its own Remove, then its id leaves
    ''' both maps and positions are renumbered.
    ''' </summary>
    Public Sub Remove(ByVal key As Integer)

        Dim cbase As CBasicObject

        cbase = CType(m_collection(key), CBasicObject)
        If cbase IsNot Nothing Then
            cbase.UnSetMyCollection(Me)
            cbase.Remove()
        End If
        m_collection.Remove(key)
        m_key_hash.Remove(key)
        RebuildIndex()

    End Sub

    ''' <summary>
    ''' The version getter is the only place that takes a lock.
    ''' </summary>
    Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
        Get
            Return Me
        End Get
    End Property
End Class
