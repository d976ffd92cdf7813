''' <summary>
''' Collection of CImage objects, each stored as data\&lt;id&gt;.jpg under the plug-in path.
''' </summary>
Public Class CImageCollection
    Inherits DBaseObject.CBasicCollection

    Public Sub New()
        MyBase.New()

        m_base_object_type = GetType(CImage)
    End Sub

    Public Class CImage
        Inherits DBaseObject.CBasicObject

        <DBaseObject.XMLExport("NAME", DBaseObject.XMLExportAttribute.EXPORT_TYPE.EXPORT_STRING)> Public m_name As String

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal filename As String)
            MyBase.New()
            AddImage(filename)
        End Sub

        Public Function AddImage(ByVal filename As String) As Integer
            ' Scales the image using the 320 and 200 arguments and saves it as a file named after
            ' the current m_id.
            ResizeAndSaveImage(filename, 320, 200, g_this_plugin_app_path & "data\" & CStr(m_id) & ".jpg", "")

            ' Keeps the text after the last backslash or slash. For example, "C:\pics\a.jpg" gives
            ' "a.jpg", and a name without either is kept whole.
            Dim index As Integer = InStrRev(Replace(filename, "/", "\"), "\")
            m_name = Right(filename, Len(filename) - index)
            Updated()
            Return (m_id)
        End Function

        ''' <summary>
        ''' Deletes the stored file only; a file that is already missing is ignored.
        ''' </summary>
        Public Overrides Sub Remove()
            Try
                Kill(g_this_plugin_app_path & "data\" & CStr(m_id) & ".jpg")
            Catch ex As Exception

            End Try

        End Sub

        Public Overrides Function ToString() As String
            Return (m_name)
        End Function
        Public Function GetImageObject() As ImageObject
            Dim obj As New ImageObject

            obj.name = m_name
            obj.id = m_id

            Return (obj)
        End Function
        Public Function GetImage() As Bitmap
            Dim obj As ImageObject = Me.GetImageObject

            Return (obj.GetImage())
        End Function


        ''' <summary>
        ''' List view item that carries an image id and name; setting name also sets the item text.
        ''' </summary>
        Public Class ImageObject
            Inherits System.Windows.Forms.ListViewItem

            Private m_id As Integer
            Private m_name As String

            Public Sub New()
                MyBase.New()
            End Sub

            Public Property id() As Integer
                Get
                    Return (m_id)
                End Get
                Set(ByVal Value As Integer)
                    m_id = Value
                End Set
            End Property
            Public Property name() As String
                Get
                    Return (m_name)
                End Get
                Set(ByVal Value As String)
                    m_name = Value
                    Me.Text = Value
                End Set
            End Property

            Public Overrides Function ToString() As String
                Return (m_name)
            End Function

            Public Function GetImage() As Bitmap
                Dim filename As String = g_this_plugin_app_path & "data\" & CStr(m_id) & ".jpg"

                ' Returns Nothing when no file is stored for this id.
                If Not System.IO.File.Exists(filename) Then Exit Function

                ' Bitmap.FromFile keeps the file locked for as long as the bitmap exists.
                ' GDI+ opens the file itself, past MONO_IOMAP, so the backslashes are made the system's separator.
                Return CType(Bitmap.FromFile(filename.Replace("\"c, IO.Path.DirectorySeparatorChar)), Bitmap)
            End Function


        End Class


    End Class
End Class
