Imports System
Imports System.Net.Sockets
Imports System.IO
Imports System.Threading

''' <summary>
''' Wraps one TcpClient and exchanges text frames over it, each written as payload ":" id ":::".
''' Incoming bytes are buffered until a frame is complete, each data frame is answered with an
''' acknowledgement, and an acknowledgement removes the matching entry from the pending
''' transmissions table.
''' </summary>
Public Class CClient
    Public Enum STATUS_TYPES
        DISCONNECTED = 0
        CONNECTED = 1
        CONNECTING = 2
        RECONNECTING = 3
        CONNECTION_FAILED = 4
    End Enum
    ''' <summary>
    ''' client_id carries m_client_id, which stays zero for an instance made with the parameterless
    ''' constructor, since only the TcpClient constructor assigns it.
    ''' </summary>
    Public Event DataInEvent(ByVal client_id As Integer, ByVal data As String)
    Public Event ErrorEvent(ByVal client_id As Integer, ByVal error_text As String)
    Public Event ConnectionStatusChanged(ByVal client_id As Integer, ByVal status As STATUS_TYPES)

    Private m_client As TcpClient
    ''' <summary>
    ''' Last id handed out by Send; it is raised under SyncLock Me, so sent frames get ids 1, 2, 3
    ''' and no two share one.
    ''' </summary>
    Private m_comm_id As Integer
    ''' <summary>
    ''' Holds the text after the last ":::" between reads, so a frame split across two reads is
    ''' joined before it is parsed.
    ''' </summary>
    Private m_assemble_data As New System.Text.StringBuilder
    ''' <summary>
    ''' Every BeginRead fills this one buffer; with a VB upper bound it holds DATA_SIZE + 1 bytes,
    ''' while reads ask for DATA_SIZE.
    ''' </summary>
    Private m_new_data(CommonComm.DATA_SIZE) As Byte
    Private m_connect_retries As Integer
    Private m_address As String
    Private m_port As Integer


    Private m_connection_status As STATUS_TYPES = STATUS_TYPES.DISCONNECTED

    Private m_client_id As Integer
    Private m_is_server As Boolean = False

    ''' <summary>
    ''' Shared by all instances and bumped by each server-side constructor, so accepted connections
    ''' get ids 1, 2, 3 in order of construction.
    ''' </summary>
    Private Shared m_connection_number_factory As Integer
    ''' <summary>
    ''' Maps comm id to the package sent with it until an ACK with that id arrives; Send and DoRead
    ''' lock the table itself.
    ''' </summary>
    Private m_transmissions As New Hashtable
    Private m_received_transmission As New Hashtable

    ''' <summary>
    ''' One frame, either built from a received payload and id or made in Send for an outgoing
    ''' message.
    ''' </summary>
    Private Class CPackage
        Public Enum PACKAGE_TYPES
            DATA = 1
            ACK = 2
            REPLY = 3
        End Enum
        Private m_comm_id As Integer
        Private m_data As String
        Private m_package_type As PACKAGE_TYPES
        Private m_sent_time As DateTime

        Public Sub New(ByVal comm_id As Integer, ByVal data As String)
            m_comm_id = comm_id
            ' The literal ".ACK." payload marks an acknowledgement and is kept as it is; any other
            ' payload goes through DeCompressString, so it must arrive compressed.
            If data = ".ACK." Then
                m_package_type = PACKAGE_TYPES.ACK
                m_data = data
            Else
                m_data = CommonComm.DeCompressString(data)
                m_package_type = PACKAGE_TYPES.DATA
            End If
        End Sub

        Public ReadOnly Property comm_id() As Integer
            Get
                Return m_comm_id
            End Get
        End Property
        Public ReadOnly Property data() As String
            Get
                Return m_data
            End Get
        End Property
        Public Property PACKAGE_TYPE() As PACKAGE_TYPES
            Get
                Return m_package_type
            End Get
            Set(ByVal value As PACKAGE_TYPES)
                m_package_type = value
            End Set
        End Property
    End Class


    Public Sub New()
        m_is_server = False
    End Sub

    ''' <summary>
    ''' Takes a connection already made elsewhere and marks it server side, so a lost connection
    ''' ends as DISCONNECTED without retries; reading begins only when Start is called.
    ''' </summary>
    Public Sub New(ByVal client As TcpClient)
        m_is_server = True
        client.ReceiveBufferSize = CommonComm.DATA_SIZE
        m_connection_number_factory += 1
        m_client_id = m_connection_number_factory
        m_client = client
        m_connection_status = STATUS_TYPES.CONNECTED
    End Sub

    Public Sub Connect(Optional ByVal address As String = "", Optional ByVal port As Integer = 0)
        ' A try of AttemptReconnect stays RECONNECTING, so its loop counts the failed tries.
        If m_connection_status <> STATUS_TYPES.RECONNECTING Then m_connection_status = STATUS_TYPES.CONNECTING
        RaiseEvent ConnectionStatusChanged(m_client_id, m_connection_status)

        ' An empty address or zero port keeps the value from an earlier call, which lets
        ' AttemptReconnect call Connect with no arguments.
        If address <> "" Then m_address = address
        If port <> 0 Then m_port = port

        If m_address = "" Then
            MsgBox("You must set an address to connect to.")
            Exit Sub
        End If

        If m_port = 0 Then
            MsgBox("You must set an port to connect to.")
            Exit Sub
        End If

        Try
            ' The TcpClient constructor connects synchronously and throws on failure, which lands
            ' in the Catch below.
            m_client = New TcpClient(m_address, m_port)
            m_client.ReceiveBufferSize = CommonComm.DATA_SIZE
            m_client.ReceiveTimeout = 5000
            m_client.GetStream.BeginRead(m_new_data, 0, CommonComm.DATA_SIZE, AddressOf DoRead, Nothing)
            Thread.Sleep(1000)

            m_connection_status = STATUS_TYPES.CONNECTED
            RaiseEvent ConnectionStatusChanged(m_client_id, m_connection_status)
        Catch ex As Exception
            RaiseEvent ErrorEvent(m_client_id, ex.ToString)
            ' The first failure enters AttemptReconnect and blocks this caller through its retry
            ' loop; a failure during that loop just returns to the loop.
            If m_connection_status <> STATUS_TYPES.RECONNECTING Then AttemptReconnect()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Starts the first read for a server-side instance; after that, DoRead queues each next read
    ''' itself.
    ''' </summary>
    Public Sub Start()
        m_client.GetStream.BeginRead(m_new_data, 0, CommonComm.DATA_SIZE, AddressOf DoRead, Nothing)
    End Sub

    Public Sub Disconnect()
        ' Set before the close, so the pending read that the close ends does not reconnect.
        m_connection_status = STATUS_TYPES.DISCONNECTED
        RaiseEvent ConnectionStatusChanged(m_client_id, m_connection_status)
        m_client.Close()
        m_client = Nothing
    End Sub

    ''' <summary>
    ''' Makes up to three tries, each after a 10-second sleep, so an unreachable host blocks the
    ''' caller about 30 seconds before CONNECTION_FAILED. The loop also stops when the status leaves
    ''' RECONNECTING, and any end other than CONNECTED is reported as CONNECTION_FAILED.
    ''' </summary>
    Private Sub AttemptReconnect()
        m_connect_retries = 3
        m_connection_status = STATUS_TYPES.RECONNECTING
        While m_connect_retries > 0 And m_connection_status = STATUS_TYPES.RECONNECTING
            RaiseEvent ConnectionStatusChanged(m_client_id, m_connection_status)
            Thread.Sleep(10000)
            m_connect_retries -= 1
            Connect()
        End While

        If m_connection_status <> STATUS_TYPES.CONNECTED Then
            m_connection_status = STATUS_TYPES.CONNECTION_FAILED
            RaiseEvent ConnectionStatusChanged(m_client_id, m_connection_status)
            Exit Sub
        Else
            RaiseEvent ConnectionStatusChanged(m_client_id, m_connection_status)
        End If

    End Sub

    ''' <summary>
    ''' Completion callback of each BeginRead; it parses complete frames, queues the next read and
    ''' then acts on each package.
    ''' </summary>
    Private Sub DoRead(ByVal ar As IAsyncResult)
        Dim data_in As String = ""
        Dim connection_flag As Boolean = False
        Dim length_read As Integer
        Dim packages As Collection = Nothing

        Try
            If m_connection_status = STATUS_TYPES.DISCONNECTED Then Exit Sub
            ' Data that comes while Connect is still under way proves the connection; it is read too.
            If m_connection_status <> STATUS_TYPES.CONNECTED Then
                m_connection_status = STATUS_TYPES.CONNECTED
                RaiseEvent ConnectionStatusChanged(m_client_id, m_connection_status)
            End If
            length_read = m_client.GetStream.EndRead(ar)

            ' EndRead returning zero means the remote side closed the connection.
            If length_read < 1 Then
                Disconnected()
                Exit Sub
            End If

            data_in = BuildString(m_new_data, 0, length_read)
            m_assemble_data.Append(data_in)
            data_in = m_assemble_data.ToString

            ' For example, with "abc:5:::de" assembled, ExtractPackages returns the package with
            ' id 5 and leaves data as "de", which is kept for the next read.
            m_assemble_data.Length = 0
            packages = ExtractPackages(data_in)

            If data_in <> "" Then m_assemble_data.Append(data_in)

            ' The next read is queued before the packages are handled, so the events below may run
            ' while more data is already arriving.
            SyncLock m_client.GetStream()
                m_client.GetStream.BeginRead(m_new_data, 0, CommonComm.DATA_SIZE, AddressOf DoRead, Nothing)
            End SyncLock

        Catch ex As Exception
            ' Any failure in reading or parsing goes to Disconnected; on a client-side instance
            ' that starts AttemptReconnect on this callback thread.
            Disconnected()
        End Try

        ' packages stays Nothing when an exception came before ExtractPackages ran.
        If packages Is Nothing Then Exit Sub
        For Each package As CPackage In packages
            Select Case package.PACKAGE_TYPE
                Case CPackage.PACKAGE_TYPES.ACK
                    Debug.WriteLine("ACK :" & package.comm_id & ":" & m_client_id)
                    SyncLock m_transmissions
                        m_transmissions.Remove(package.comm_id)
                    End SyncLock

                Case CPackage.PACKAGE_TYPES.DATA
                    m_received_transmission(package.comm_id) = 1
                    ' The acknowledgement goes out before DataInEvent handlers run.
                    SendAck(package.comm_id)
                    RaiseEvent DataInEvent(m_client_id, package.data)

                Case CPackage.PACKAGE_TYPES.REPLY
                    SendAck(package.comm_id)

            End Select
        Next
    End Sub

    ''' <summary>
    ''' Maps each byte to the character with the same code, one character per byte; for example,
    ''' bytes 65 and 66 give "AB". No multi-byte decoding is done.
    ''' </summary>
    Public Function BuildString(ByVal Bytes() As Byte, ByVal offset As Integer, ByVal count As Integer) As String
        Dim sb As New System.Text.StringBuilder
        Dim do_this_next As Boolean = False
        sb.Length = count
        Dim i As Integer

        For i = offset To offset + count - 1
            sb.Chars(i - offset) = ChrW(Bytes(i))
        Next

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Each piece before the last ":::" must be "payload:id". A piece with another colon count, a
    ''' non-numeric id or a payload that throws in decompression is dropped silently. Since data is
    ''' ByRef, it is left holding the unfinished tail; for example, "x:1:::y:2:::z" yields two
    ''' packages and leaves "z". Without ":::", data is returned unchanged.
    ''' </summary>
    Public Function ExtractPackages(ByRef data As String) As Collection
        Dim return_val As New Collection
        Dim ua As Integer
        Dim package_data As String = ""
        Dim comm_id_int As Integer = 0

        If InStr(data, ":::") < 1 Then Return return_val
        Dim packages() As String = Split(data, ":::")

        Dim UB As Integer = packages.Length
        For ua = 0 To UB - 2
            Dim data_split() As String = Split(packages(ua), ":")
            If data_split.Length = 2 Then
                Try
                    package_data = data_split(0)
                    comm_id_int = CInt(data_split(1))
                    Dim package As New CPackage(comm_id_int, package_data)
                    If package.data <> "" Then return_val.Add(package)
                Catch ex As Exception
                End Try

            End If

        Next

        ' When data ended exactly with ":::", the last piece is empty and the tail becomes "".
        If packages(UB - 1) <> "" Then
            data = packages(UB - 1)
        Else
            data = ""
        End If

        Return return_val
    End Function

    Private Sub SendAck(ByVal comm_id As Integer)
        If m_connection_status <> STATUS_TYPES.CONNECTED Then Exit Sub
        Dim ack_data As String = ""
        ' The receiving side's CPackage recognises this literal payload as an acknowledgement.
        ack_data = ".ACK.:" & comm_id & ":::"
        SendData(ack_data)
    End Sub

    Public Sub Send(ByVal data As String)
        ' When not connected, the message is dropped and no id is taken.
        If m_connection_status <> STATUS_TYPES.CONNECTED Then Exit Sub
        Dim use_comm_id As Integer

        SyncLock Me
            m_comm_id += 1
            use_comm_id = m_comm_id
        End SyncLock

        ' CPackage decompresses what it is given, as for a package read from the stream.
        data = CommonComm.CompressString(data)
        Dim package As New CPackage(use_comm_id, data)
        ' For example, compressed text "Q" with id 7 becomes "Q:7:::". The compressed text must
        ' hold no colon, or the receiver's split gives more than two parts and drops the frame.
        data = data & ":" & use_comm_id & ":::"
        SyncLock m_transmissions
            ' The entry is stored before the write, so a fast acknowledgement finds it to remove.
            m_transmissions(use_comm_id) = package
        End SyncLock

        SendData(data)

    End Sub

    Private Sub SendData(ByVal data As String)
        If m_connection_status <> STATUS_TYPES.CONNECTED Then Exit Sub
        Try
            ' A new writer wraps the stream on each call and is flushed but not closed, which
            ' leaves the network stream open.
            Dim sr As New StreamWriter(m_client.GetStream)
            sr.Write(data)
            sr.Flush()

        Catch ex As Exception
            RaiseEvent ErrorEvent(m_client_id, ex.ToString)
            ' A client made by CServer has no address to reconnect to; Disconnected reports it gone.
            Disconnected()
        End Try

    End Sub

    Public ReadOnly Property CLIENT_ID() As Integer
        Get
            Return m_client_id
        End Get
    End Property

    Public ReadOnly Property STATUS() As STATUS_TYPES
        Get
            Return m_connection_status
        End Get
    End Property

    ''' <summary>
    ''' Returns the live table, which Send and DoRead change under a lock on the table itself.
    ''' </summary>
    Public ReadOnly Property transmissions() As Hashtable
        Get
            Return m_transmissions
        End Get
    End Property

    ''' <summary>
    ''' A server-side instance only reports DISCONNECTED, while a client-side one retries on
    ''' whichever thread hit the failure.
    ''' </summary>
    Private Sub Disconnected()
        If m_is_server Then
            m_connection_status = STATUS_TYPES.DISCONNECTED
            RaiseEvent ConnectionStatusChanged(m_client_id, m_connection_status)
        Else
            AttemptReconnect()
            Exit Sub
        End If
    End Sub

End Class
