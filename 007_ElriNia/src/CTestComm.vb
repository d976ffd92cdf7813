' Runs NUnit tests against CServer and CClient on the local host's first address. Init starts a
' server whose OnServerDataInEvent echoes each received string back to its sender. Each test
' drives ClientConnection wrappers that connect, send strings, and wait for the echoes by pumping
' Application.DoEvents until a CTimeOut elapses. RunTests calls Init once, runs the tests in a
' fixed order against that one server, then calls Finished. Under NUnit, Init and Finished instead
' run around each test. m_server_stati holds the last status seen for each server-side client id.
' m_data_in_count totals the echoes across the threaded clients.
Imports NUnit.Framework
Imports System.Collections
Imports System.Net
Imports System.Threading
Imports System.Windows.Forms

<TestFixture()> Partial Public Class CTestComm
	Private m_server As CServer
	Private m_clients As New Collection
	''' <summary>
	''' Written from the server's client threads, so reads and writes lock it.
	''' </summary>
	Private m_server_stati As New Hashtable
	Private m_server_data As New Collection
	Private m_threads As New Collection
	''' <summary>
	''' Init replaces this with the first address of the local host, where the server listens.
	''' </summary>
	Private SERVER As String = "192.168.0.100"
	Private Const PORT As Integer = 1000
	''' <summary>
	''' Ten threaded clients each send NUM_THREADS = 10 strings, so a full run yields 10 * 10 = 100
	''' echoes, which equals this count.
	''' </summary>
	Private Const POUND_COUNT As Integer = 100
	Private Const NUM_THREADS As Integer = 10
	Private m_connection As ClientConnection
	''' <summary>
	''' Incremented by OnDataIn from the FullFire threads, and polled by
	''' ThreadedClientsPoundingServer.
	''' </summary>
	Private m_data_in_count As Integer

	Public Shared Sub RunTests()
		Dim tests As New CTestComm
		tests.Init()
		Debug.WriteLine("Inited")
		tests.BasicConnect()
		Debug.WriteLine("BasicConnected")
		tests.ThreadedClientsPoundingServer()
		Debug.WriteLine("ThreadedClientsPoundingServered")
		tests.ThreadedSend()
		Debug.WriteLine("ThreadedSended")
		tests.ConnectDisconnect()
		Debug.WriteLine("ConnectDisconnected")
		tests.SingleClientPoundingServer()
		Debug.WriteLine("SingleClientPoundingServered")
		tests.Finished()
		Debug.WriteLine("Finished")
	End Sub

	<SetUp()> Public Sub Init()
		Try
			Dim my_ip As IPAddress
			' The same resolved address is used both for the server and for every
			' ClientConnection.
			Dim host As IPHostEntry = Dns.GetHostByName(Dns.GetHostName)
			my_ip = CType(host.AddressList.GetValue(0), IPAddress)
			SERVER = my_ip.ToString
			m_server = New CServer(SERVER, PORT)
			AddHandler m_server.ConnectionStatusChanged, AddressOf OnServerConnectionStatusChanged
			AddHandler m_server.DataInEvent, AddressOf OnServerDataInEvent
			m_server.StartServer()
		Catch ex As Exception
			' Any startup exception is turned into a failed assertion.
			Assert.IsTrue(False, "Something went wrong with the server startup")
		End Try
	End Sub

	<Test()> Public Sub BasicConnect()
		Dim server_de As DictionaryEntry
		Dim index As Integer = 0
		Dim server_before_connected As Integer = 0
		Dim server_before_disconnected As Integer = 0
		Dim server_after_connected As Integer = 0
		Dim server_after_disconnected As Integer = 0
		Dim status As CClient.STATUS_TYPES
		SyncLock m_server_stati
			' Takes the status counts before any new client connects, as the baseline for the
			' final assertion.
			For Each server_de In m_server_stati
				status = CType(server_de.Value, CClient.STATUS_TYPES)
				If status = CClient.STATUS_TYPES.DISCONNECTED Then
					server_before_disconnected += 1
				End If
				If status = CClient.STATUS_TYPES.CONNECTED Then
					server_before_connected += 1
				End If
			Next
		End SyncLock
		For index = 1 To NUM_THREADS
			Dim connection As New ClientConnection(SERVER, PORT)
			' Each pass connects, sends one generated string and waits for its echo, then
			' disconnects, so the server should see each id go CONNECTED then DISCONNECTED.
			connection.Connect()
			connection.PrepSend("", 1)
			connection.Send()
			connection.Disconnect()
			connection = Nothing
		Next
		Console.WriteLine("Waiting...")
		' Keeps the message loop running for NUM_THREADS * 4 = 40 timeout units before the counts,
		' so they include the server's late disconnect events.
		Dim timeout As New CTimeOut(NUM_THREADS * 4)
		While Not timeout.timed_out
			Application.DoEvents()
		End While
		SyncLock m_server_stati
			For Each server_de In m_server_stati
				status = CType(server_de.Value, CClient.STATUS_TYPES)
				If status = CClient.STATUS_TYPES.DISCONNECTED Then
					server_after_disconnected += 1
				End If
				If status = CClient.STATUS_TYPES.CONNECTED Then
					server_after_connected += 1
				End If
			Next
		End SyncLock

		' A client that both connected and disconnected leaves the connected count unchanged, so
		' the after count must match the before count.
		Assert.AreEqual(server_before_connected, server_after_connected, "Connected Mismatch")
	End Sub

	<Test()> Public Sub SingleClientPoundingServer()
		Dim [single] As New ClientConnection(SERVER, PORT)
		[single].Connect()
		' Send waits until all NUM_THREADS = 10 echoes have arrived, or until its timeout elapses.
		[single].PrepSend("", NUM_THREADS)
		[single].Send()
		[single].Disconnect()
	End Sub

	<Test()> Public Sub ThreadedClientsPoundingServer()
		Dim client As ClientConnection
		Dim index As Integer
		Dim threads As New Collection
		For index = 1 To NUM_THREADS
			client = New ClientConnection(SERVER, PORT)
			' OnDataIn counts the echoes from all ten connections together.
			AddHandler client.DataIn, AddressOf OnDataIn
			client.PrepSend("", NUM_THREADS)
			' Each connection connects and sends on its own thread, so all ten load the server at
			' the same time.
			Dim t As New Thread(AddressOf client.FullFire)
			t.Name = "FullFire"
			threads.Add(t)
			t.Start()
		Next
		Console.WriteLine("ThreadedClientsPoundingServer Start Wait")
		Dim timeout As New CTimeOut(120)
		' Stops waiting once m_data_in_count reaches 100, that is, 10 connections times 10 echoes,
		' or when the timeout elapses.
		While m_data_in_count < POUND_COUNT And Not timeout.timed_out
			Application.DoEvents()
		End While
		Assert.IsFalse(timeout.failed, "Timeout for ThreadedClientsPoundingServer events failed")
		Console.WriteLine("ThreadedClientsPoundingServer Finish Wait")
	End Sub

	<Test()> Public Sub ConnectDisconnect()
		Dim [single] As New ClientConnection(SERVER, PORT)
		[single].Connect()
		[single].PrepSend("", 1)
		[single].Send()
		[single].Disconnect()
		[single] = Nothing
	End Sub

	Private Sub OnDataIn(ByVal client_id As Integer, ByVal data As String)
		m_data_in_count += 1
	End Sub

	''' <summary>
	''' The order is: disconnect clients, abort threads, stop the server, then detach the server
	''' handlers.
	''' </summary>
	<TearDown()> Public Sub Finished()
		Dim client As CClient
		For Each client In m_clients
			SyncLock client
				If Not client Is Nothing Then
					client.Disconnect()
				End If
			End SyncLock
		Next
		Dim t As Thread
		For Each t In m_threads
			SyncLock t
				If Not t Is Nothing Then
					t.Abort()
				End If
			End SyncLock
		Next
		If Not m_server Is Nothing Then
			m_server.StopServer()
		End If
		RemoveHandler m_server.ConnectionStatusChanged, AddressOf OnServerConnectionStatusChanged
		RemoveHandler m_server.DataInEvent, AddressOf OnServerDataInEvent
	End Sub

	Private Sub OnServerConnectionStatusChanged(ByVal client_id As Integer, ByVal status As CClient.STATUS_TYPES)
		Console.WriteLine("Status:" & client_id & ":" & status.ToString)
		SyncLock m_server_stati
			' Indexed assignment overwrites, so each id keeps only its latest status.
			m_server_stati(client_id) = status
		End SyncLock
	End Sub

	Private Sub OnServerDataInEvent(ByVal client_id As Integer, ByVal data As String)
		' Locked because each client's data comes in on its own thread.
		SyncLock m_server_data
			m_server_data.Add(data)
		End SyncLock
		' Echoes back to the sender; ClientConnection.Send waits on these echoes.
		m_server.Send(client_id, data)
	End Sub

	''' <summary>
	''' Wraps one CClient for a test. Disconnect detaches the handlers and releases the client, so
	''' an instance cannot be reused afterwards.
	''' </summary>
	Private Class ClientConnection
		Public Event DataIn(ByVal client_id As Integer, ByVal data As String)
		Private m_client As CClient
		''' <summary>
		''' Holds every echo this connection received. Send compares its size with m_count.
		''' </summary>
		Private m_client_data As New Collection
		Private m_client_stati As New Hashtable
		Private m_server As String
		Private m_port As Integer
		Private m_server_items As Integer
		Private m_client_items As Integer
		Private m_data As String
		Private m_count As Integer

		Public Sub New(ByVal the_server As String, ByVal the_port As Integer)
			m_client = New CClient
			m_server = the_server
			m_port = the_port
			AddHandler m_client.DataInEvent, AddressOf OnClientDataInEvent
			AddHandler m_client.ConnectionStatusChanged, AddressOf OnClientConnectionStatusChanged
		End Sub
		Public Sub Connect()
			' Waits up to NUM_THREADS * 2 timeout units for CONNECTED, enough for the client's one
			' reconnect (10 s sleep, then Connect's 1 s) when the server was not listening yet.
			Dim timeout As New CTimeOut(NUM_THREADS * 2)
			m_client.Connect(m_server, m_port)
			While m_client.STATUS <> CClient.STATUS_TYPES.CONNECTED And Not timeout.timed_out
				Application.DoEvents()
			End While
			Assert.IsFalse(timeout.failed, "Timeout for connect events failed")
		End Sub
		''' <summary>
		''' Empty data means a fresh string is generated for each send.
		''' </summary>
		Public Sub PrepSend(ByVal data As String, ByVal count As Integer)
			m_data = data
			m_count = count
		End Sub
		Public Sub Send()
			Dim index As Integer
			Dim temp_send As String
			temp_send = m_data
			Dim timeout As New CTimeOut(NUM_THREADS)
			For index = 1 To m_count
				' With prepared data, the same string is sent m_count times. Otherwise MTestCommon
				' builds a new one on each pass.
				If m_data = "" Then
					temp_send = MTestCommon.GenerateNormalString(POUND_COUNT, PORT)
				End If
				m_client.Send(temp_send)
			Next
			timeout.Reset(POUND_COUNT)
			' Counts all echoes received so far. For example, with m_count = 10 it waits until 10
			' strings have arrived.
			While m_count > m_client_data.Count And Not timeout.timed_out
				Application.DoEvents()
			End While
			Assert.IsFalse(timeout.failed, "Timeout for client events failed")
			Console.WriteLine("Client Data In: " & m_client_data.Count)
		End Sub
		''' <summary>
		''' Runs the same send loop as Send, but without waiting for echoes.
		''' </summary>
		Public Sub SendData()
			Dim index As Integer
			Dim temp_send As String
			temp_send = m_data
			For index = 1 To m_count
				If m_data = "" Then
					temp_send = MTestCommon.GenerateNormalString(POUND_COUNT, PORT)
				End If
				m_client.Send(temp_send)
			Next
		End Sub
		Public Sub Disconnect()
			' Handlers are removed before Disconnect, so status events raised while disconnecting
			' do not reach this wrapper.
			RemoveHandler m_client.DataInEvent, AddressOf OnClientDataInEvent
			RemoveHandler m_client.ConnectionStatusChanged, AddressOf OnClientConnectionStatusChanged
			m_client.Disconnect()
			m_client = Nothing
		End Sub
		Public ReadOnly Property count() As Integer
			Get
				Return m_client_data.Count
			End Get
		End Property
		''' <summary>
		''' Thread entry point. The asserts in Connect and Send run on this worker thread; a failed one
		''' is caught, as unhandled it would end the whole test process. NUnit has recorded it for the
		''' running test, and the echoes it misses make ThreadedClientsPoundingServer time out.
		''' </summary>
		Public Sub FullFire()
			Console.WriteLine("FullFire")
			Try
				Connect()
				Send()
			Catch ex As AssertionException
				Console.WriteLine("FullFire: " & ex.Message)
			End Try
		End Sub
		Private Sub OnClientDataInEvent(ByVal client_id As Integer, ByVal data As String)
			m_client_data.Add(data)
			' The re-raised event feeds the fixture's OnDataIn counter.
			RaiseEvent DataIn(client_id, data)
		End Sub
		Private Sub OnClientConnectionStatusChanged(ByVal client_id As Integer, ByVal status As CClient.STATUS_TYPES)
			m_client_stati(client_id) = status
		End Sub
	End Class
End Class
