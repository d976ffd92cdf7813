''' <summary>
''' Accepts TCP connections on a background thread, wraps each one in a CClient that runs on its own
''' thread, and tracks clients and threads by CLIENT_ID in two hashtables guarded by their own
''' locks. Each client's data, status and error events are forwarded as the server's own events, and
''' a DISCONNECTED status first removes that client from both tables. Send reaches one client by id,
''' or every tracked client when the id is 0. Address and port must be set before StartServer,
''' because DoListen reads them only when its thread starts. StopServer sets m_disconnected before
''' stopping the listener, so the exception from the interrupted accept is not reported.
''' </summary>
Public Class CServer
	Public Event ConnectionStatusChanged(ByVal id As Integer, ByVal status As CClient.STATUS_TYPES)
	Public Event ErrorEvent(ByVal id As Integer, ByVal error_text As String)
	Public Event DataInEvent(ByVal client_id As Integer, ByVal data As String)

	Private m_thread As System.Threading.Thread
	Private m_tcp_listener As System.Net.Sockets.TcpListener
	''' <summary>
	''' Maps CLIENT_ID to CClient. It is written by the listener thread and by client threads, and
	''' read by callers, so every access except the broadcast lookup takes its lock.
	''' </summary>
	Private m_connections As New Hashtable
	''' <summary>
	''' Maps the same ids to the thread running each client's Start, so entries are added and
	''' removed in step with m_connections.
	''' </summary>
	Private m_threads As New Hashtable
	Private m_address As String
	Private m_port As Integer
	''' <summary>
	''' Set by StopServer and reset by DoListen. It ends the accept loop and marks the accept
	''' exception that follows as expected.
	''' </summary>
	Private m_disconnected As Boolean

    Sub New(ByVal address As String, ByVal port As Integer)
        m_address = address
        m_port = port
    End Sub

    Public Sub StartServer()
        m_thread = New System.Threading.Thread(AddressOf DoListen)
        m_thread.Start()
    End Sub

    ''' <summary>
    ''' The flag is set first, so the exception that Stop causes in the blocked AcceptTcpClient is
    ''' treated as a deliberate stop by DoListen's Catch.
    ''' </summary>
    Public Sub StopServer()
        m_disconnected = True
        If Not m_tcp_listener Is Nothing Then
            m_tcp_listener.Stop()
        End If
        If Not m_thread Is Nothing Then
            m_thread.Abort()
        End If
        If Not m_connections Is Nothing Then
            m_connections.Clear()
        End If
        If Not m_threads Is Nothing Then
            m_threads.Clear()
        End If
    End Sub

    Public Sub Send(ByVal client_id As Integer, ByVal out_data As String)
        ' An id of 0 sends to every tracked client.
        If client_id = 0 Then
            Dim connect_clone As Hashtable
            SyncLock m_connections
                ' Iterates a snapshot, so sends run outside the lock and removals made by
                ' disconnecting clients cannot break the enumeration.
                connect_clone = CType(m_connections.Clone, Hashtable)
            End SyncLock
            For Each client_id In connect_clone.Keys
                Try
                    Dim client As CClient
                    ' This looks up the live table. If the client was removed after the snapshot,
                    ' the result is Nothing, and the resulting exception is swallowed below.
                    client = CType(m_connections(client_id), CClient)
                    client.Send(out_data)
                Catch ex As Exception 'may try to send to some disconnected clients
                End Try
            Next
        Else
            Dim client As CClient
            SyncLock m_connections
                ' An unknown id yields Nothing from the Hashtable. The Send below then throws
                ' inside the Try and is ignored.
                client = CType(m_connections(client_id), CClient)
            End SyncLock
            Try
                client.Send(out_data)
            Catch ex As Exception 'may try to send to some disconnected clients
            End Try
        End If
    End Sub

    Public Property address() As String
        Get
            Return m_address
        End Get
        Set(ByVal Value As String)
            m_address = Value
        End Set
    End Property

    Public Property port() As Integer
        Get
            Return m_port
        End Get
        Set(ByVal Value As Integer)
            m_port = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns a shallow copy, so callers can enumerate it without holding the lock. The CClient
    ''' objects themselves are shared.
    ''' </summary>
    Public ReadOnly Property connection_hash() As Hashtable
        Get
            SyncLock m_connections
                Return CType(m_connections.Clone(), Hashtable)
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Runs on the client's thread. Removing the client before raising the event means handlers
    ''' already see it gone from connection_hash.
    ''' </summary>
    Private Sub OnConnectionStatusChanged(ByVal client_id As Integer, ByVal status As CClient.STATUS_TYPES)
        If status = CClient.STATUS_TYPES.DISCONNECTED Then
            SyncLock m_connections
                m_connections.Remove(client_id)
            End SyncLock
            SyncLock m_threads
                m_threads.Remove(client_id)
            End SyncLock
        End If
        RaiseEvent ConnectionStatusChanged(client_id, status)
    End Sub

    Private Sub OnError(ByVal id As Integer, ByVal error_text As String)
        RaiseEvent ErrorEvent(id, error_text)
    End Sub

    Private Sub DoListen()
        If m_port = 0 Then
            MsgBox("You must set a port for this to listen to.")
            Exit Sub
        End If
        Try
            Dim host As System.Net.IPHostEntry
            ' Listens only on the first address that the name resolves to.
            host = System.Net.Dns.GetHostByName(m_address)
            m_tcp_listener = New System.Net.Sockets.TcpListener(CType(host.AddressList.GetValue(0), System.Net.IPAddress), m_port)
            m_tcp_listener.Start()
            ' Reset here, so the loop runs again when the server is restarted after StopServer.
            m_disconnected = False
            While Not m_disconnected
                Dim client As CClient
                ' AcceptTcpClient blocks until a peer connects, or until Stop makes it throw.
                client = New CClient(m_tcp_listener.AcceptTcpClient)
                ' Handlers are attached before the client's thread starts, so none of its events
                ' are missed.
                AddHandler client.DataInEvent, AddressOf OnDataIn
                AddHandler client.ConnectionStatusChanged, AddressOf OnConnectionStatusChanged
                AddHandler client.ErrorEvent, AddressOf OnError
                Dim t As New Threading.Thread(AddressOf client.Start)
                t.Name = "Static Connection"
                ' The client is registered before its thread starts, so a client that disconnects
                ' at once finds its entry to remove. A duplicate CLIENT_ID makes Add throw, which
                ' leaves the loop through the Catch.
                SyncLock m_connections
                    m_connections.Add(client.CLIENT_ID, client)
                End SyncLock
                SyncLock m_threads
                    m_threads.Add(client.CLIENT_ID, t)
                End SyncLock
                t.Start()
            End While
        Catch ex As Exception
            ' Errors are reported only when StopServer did not cause them.
            If Not m_disconnected Then
                RaiseEvent ErrorEvent(0, "DoListen: " & ex.ToString)
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub OnDataIn(ByVal client_id As Integer, ByVal data As String)
        RaiseEvent DataInEvent(client_id, data)
    End Sub

End Class
