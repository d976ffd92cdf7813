<TestFixture()> Public Class ElriNiaTests
	Private Const TEST_PORT As Integer = 1001
	Private m_server_data As String = ""
	Private m_client_data As String = ""

	''' <summary>
	''' A client's first message reaches the server's DataInEvent as sent, and the server's ack
	''' clears it from the client's transmissions. What the server sends as soon as it accepts, while
	''' the client's Connect is still under way, reaches the client. A client disconnected on purpose
	''' stays DISCONNECTED.
	''' </summary>
	<Test()> Public Sub ClientMessageReachesServerAndIsAcked()
		Dim address As String = System.Net.Dns.GetHostByName(System.Net.Dns.GetHostName).AddressList(0).ToString
		Dim server As New CServer(address, TEST_PORT)
		AddHandler server.DataInEvent, AddressOf OnServerDataIn
		server.StartServer()
		Dim welcome As New Threading.Thread(Sub()
			Dim wait As New CTimeOut(5)
			While server.connection_hash.Count = 0 And Not wait.timed_out
				Threading.Thread.Sleep(10)
			End While
			server.Send(0, "welcome")
		End Sub)
		welcome.Start()
		Dim client As New CClient
		AddHandler client.DataInEvent, AddressOf OnClientDataIn
		client.Connect(address, TEST_PORT)
		client.Send("Grüße from ElriNia")
		Dim timeout As New CTimeOut(10)
		While (m_server_data = "" Or m_client_data = "" Or client.transmissions.Count > 0) And Not timeout.timed_out
			Threading.Thread.Sleep(50)
		End While
		client.Disconnect()
		Threading.Thread.Sleep(500)
		server.StopServer()
		Assert.AreEqual("Grüße from ElriNia", m_server_data)
		Assert.AreEqual(0, client.transmissions.Count, "the message was not acked")
		Assert.AreEqual("welcome", m_client_data, "the server's message sent during Connect was lost")
		Assert.AreEqual(CClient.STATUS_TYPES.DISCONNECTED, client.STATUS)
	End Sub

	''' <summary>
	''' Until its ack comes, a message waits in the client's transmissions as the text that was sent.
	''' </summary>
	<Test()> Public Sub UnackedMessageIsKeptAsSent()
		' A bare listener: it takes the connection and never acks.
		Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, TEST_PORT)
		listener.Start()
		Dim client As New CClient
		client.Connect(Net.IPAddress.Loopback.ToString, TEST_PORT)
		client.Send("hello")
		Dim package As Object = client.transmissions(1)
		client.Disconnect()
		listener.Stop()
		Assert.AreEqual("hello", package.data)
	End Sub

	''' <summary>
	''' With no server listening, Connect tries three times more, 10 s apart, then gives up.
	''' </summary>
	<Test(), Timeout(45000)> Public Sub ConnectGivesUpWhenNoServerListens()
		Dim client As New CClient
		client.Connect(Net.IPAddress.Loopback.ToString, TEST_PORT)
		Assert.AreEqual(CClient.STATUS_TYPES.CONNECTION_FAILED, client.STATUS)
	End Sub

	''' <summary>
	''' A server listens on the address it is given, not on the host's first address.
	''' </summary>
	<Test()> Public Sub ServerListensOnItsAddress()
		Dim server As New CServer(Net.IPAddress.Loopback.ToString, TEST_PORT)
		server.StartServer()
		Threading.Thread.Sleep(500)
		Dim probe As New Net.Sockets.TcpClient
		Try
			probe.Connect(Net.IPAddress.Loopback, TEST_PORT)
		Finally
			probe.Close()
			server.StopServer()
		End Try
	End Sub

	<Test()> Public Sub HashVerifiesOnlyItsOwnText()
		Dim hash As String = CommonComm.ComputeHash("pass word", CommonComm.HASH_TYPE.SHA256)
		Assert.IsTrue(CommonComm.VerifyHash("pass word", CommonComm.HASH_TYPE.SHA256, hash))
		Assert.IsFalse(CommonComm.VerifyHash("pass Word", CommonComm.HASH_TYPE.SHA256, hash))
	End Sub

	<Test()> Public Sub CompressedStringComesBack()
		Dim text As String = New String("a"c, 500) & " Grüße " & MTestCommon.GenerateNormalString(50, 100)
		Dim packed As String = CommonComm.CompressString(text)
		Assert.Less(packed.Length, text.Length)
		Assert.AreEqual(text, CommonComm.DeCompressString(packed))
	End Sub

	Private Sub OnServerDataIn(ByVal client_id As Integer, ByVal data As String)
		m_server_data = data
	End Sub

	Private Sub OnClientDataIn(ByVal client_id As Integer, ByVal data As String)
		m_client_data = data
	End Sub
End Class
