' Carries one message between endpoints: the second constructor parses a received XML into engine,
' directive, transmission id and Base64-decoded data, and the xml property builds the XML to send.
' in_data holds what was received and out_data what will be sent, so a reply reads one and fills
' the other. Request ids come from one counter shared by every package in the process. Setting
' is_request to True on a package with id 0 draws a new id, and setting a non-zero transmission_id
' marks the package as a request.
Imports CXML
Public Class CDataPackage
    Public Enum MESSAGE_TYPE
        DATA = 0
        COMPRESSED = 1
        ENCRYPTED = 2
    End Enum
    ''' <summary>
    ''' Hands out increasing ids starting at 1.
    ''' </summary>
    Public Class CTransmissionifier
        Private m_transmission_id As Integer
        Public Function GetNextTransmissionID() As Integer

            ' Locking makes the increment and the read one step, so two threads never receive the
            ' same id.
            SyncLock Me
                m_transmission_id = m_transmission_id + 1
                Return m_transmission_id
            End SyncLock
        End Function
    End Class
    Private m_message_type As MESSAGE_TYPE = CDataPackage.MESSAGE_TYPE.DATA

    Private m_is_request As Boolean = False
    Private m_user_code As String = ""
    Private m_transmission_id As Integer = 0
    Private m_client_id As Integer = 0
    Private m_engine As String = ""
    Private m_directive As String = ""
    Private m_in_data As String = ""
    Private m_out_data As String = ""
    Private m_result As CalleVo.RESULTS.result_struct
    Private m_send_to_all_clients As Boolean = False
    ''' <summary>
    ''' Shared, so all packages draw ids from this single counter.
    ''' </summary>
    Private Shared m_transmission_issuer As New CTransmissionifier
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Missing keys come back as Nothing, which leaves the strings Nothing and the transmission id
    ''' 0.
    ''' </summary>
    Public Sub New(ByVal client_id As Integer, ByVal xml_data As String)
        '-------------------------------------
        'Take an XML and shred it into a data package.
        Dim hash As New Hashtable

        m_result = MXML.XML2Hash(xml_data, hash, "MAIN")
        m_engine = hash("ENGINE")
        m_directive = hash("DIRECTIVE")
        ' Assigns the field directly instead of going through the property, so a parsed non-zero
        ' id does not set m_is_request.
        m_transmission_id = hash("TRANSMISSION_ID")
        If Not hash("DATA") = "" Then
            ' Invalid Base64 throws, and the exception is swallowed, leaving in_data empty.
            Try
                ' Encoding.Default is the machine's default code page, so sender and receiver must
                ' share it to get the same text back.
                m_in_data = System.Text.Encoding.Default.GetString(Convert.FromBase64String(hash("DATA")))
            Catch ex As Exception

            End Try
        End If
        m_client_id = client_id
    End Sub

    Public ReadOnly Property xml() As String
        Get
            Dim hash As New Hashtable
            ' Only these five fields are written, out_data as DATA (the receiver's in_data);
            ' in_data, user_code, mess_type, is_request and send_to_all_clients are not.
            hash.Item("ENGINE") = m_engine
            hash.Item("DIRECTIVE") = m_directive
            ' Written as text; the constructor converts it back to an Integer.
            hash.Item("TRANSMISSION_ID") = CStr(m_transmission_id)
            ' Example: an out_data of "abc" is written as DATA "YWJj".
            hash.Item("DATA") = Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(m_out_data))
            ' The receiving constructor ignores CLIENT_ID and takes client_id from its argument.
            hash.Item("CLIENT_ID") = m_client_id

            Return MXML.AssembleXML("TRANMISSION", MXML.BuildXML(hash, ""), "", "")
        End Get
    End Property

    Public Property is_request() As Boolean
        Get
            Return m_is_request
        End Get
        Set(ByVal Value As Boolean)
            m_is_request = Value
            ' Only the first True on an unnumbered package draws an id; setting it again, or
            ' setting it to False, keeps the existing id.
            If m_transmission_id = 0 And Value Then
                m_transmission_id = m_transmission_issuer.GetNextTransmissionID()
            End If
        End Set
    End Property
    Public Property user_code() As String
        Get
            Return m_user_code
        End Get
        Set(ByVal Value As String)
            m_user_code = Value
        End Set
    End Property
    Public Property transmission_id() As Integer
        Get
            Return m_transmission_id
        End Get
        Set(ByVal Value As Integer)
            m_transmission_id = Value
            ' Setting 0 does not clear m_is_request.
            If Not Value = 0 Then
                m_is_request = True
            End If
        End Set
    End Property
    Public Property client_id() As Integer
        Get
            Return m_client_id
        End Get
        Set(ByVal Value As Integer)
            m_client_id = Value
        End Set
    End Property
    Public Property engine() As String
        Get
            Return m_engine
        End Get
        Set(ByVal Value As String)
            m_engine = Value
        End Set
    End Property

    Public Property directive() As String
        Get
            Return m_directive
        End Get
        Set(ByVal Value As String)
            m_directive = Value
        End Set
    End Property

    Public Property in_data() As String
        Get
            Return m_in_data
        End Get
        Set(ByVal Value As String)
            m_in_data = Value
        End Set
    End Property

    Public Property mess_type() As MESSAGE_TYPE
        Get
            Return m_message_type
        End Get
        Set(ByVal Value As MESSAGE_TYPE)
            m_message_type = Value
        End Set
    End Property
    Public Property out_data() As String
        Get
            Return m_out_data
        End Get
        Set(ByVal Value As String)
            m_out_data = Value
        End Set
    End Property
    ''' <summary>
    ''' The parsing constructor stores the XML2Hash result here.
    ''' </summary>
    Public Property result() As CalleVo.RESULTS.result_struct
        Get
            Return m_result
        End Get
        Set(ByVal Value As CalleVo.RESULTS.result_struct)
            m_result = Value
        End Set
    End Property
    Public Property send_to_all_clients() As Boolean
        Get
            Return m_send_to_all_clients
        End Get
        Set(ByVal Value As Boolean)
            m_send_to_all_clients = Value
        End Set
    End Property
End Class
