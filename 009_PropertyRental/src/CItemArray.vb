' Keeps an ordered list of id and name pairs for choice lists. Add appends a CItemObject, GetArray
' copies the items into an array in insertion order, and GetText finds a name by its id.
Option Strict On
Option Explicit On

Public Class CItemArray

    ''' <summary>
    ''' Protected so that subclasses can store their own CItemObject subtypes here.
    ''' </summary>
    Protected m_collection As Collection

    Public Class CItemObject

        Protected m_id As Integer
        Protected m_name As String

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal id As Integer, ByVal name As String)
            MyBase.New()

            m_id = id
            m_name = name
        End Sub

        Public ReadOnly Property id() As Integer
            Get
                Return (m_id)
            End Get
        End Property
        Public Function Text() As String
            Return (m_name)
        End Function
        Public Overrides Function ToString() As String
            Return (m_name)
        End Function
    End Class

    Public Sub New()
        MyBase.New()

        m_collection = New Collection
    End Sub

    Public Overloads Sub Add(ByVal id As Integer, ByVal name As String)
        Dim obj As New CItemObject(id, name)

        m_collection.Add(obj)
    End Sub
    Public Function GetArray() As CItemObject()
        Dim index As Integer = 0
        Dim item As CItemObject
        Dim return_array() As CItemObject

        ' With no items the upper bound is -1, which gives an empty array instead of an error.
        ReDim return_array(m_collection.Count - 1)
        For Each item In m_collection
            return_array(index) = item
            index += 1
        Next

        Return (return_array)
    End Function
    ''' <summary>
    ''' Returns the name of the first item with this id, or an empty string when none matches. Later
    ''' items with the same id are never reached.
    ''' </summary>
    Public Function GetText(ByVal id As Integer) As String
        Dim item As CItemObject
        Dim return_string As String = ""

        For Each item In m_collection
            If item.id = id Then
                return_string = item.Text
                Exit For
            End If
        Next
        Return (return_string)
    End Function
End Class
