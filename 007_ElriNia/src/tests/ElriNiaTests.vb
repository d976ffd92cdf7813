<TestFixture()> Public Class ElriNiaTests
	Private Const TEST_PORT As Integer = 1001
	Private m_server_data As String = ""

	''' <summary>
	''' A client's first message reaches the server's DataInEvent as sent, and the server's ack
	''' clears it from the client's transmissions.
	''' </summary>
	<Test()> Public Sub ClientMessageReachesServerAndIsAcked()
		Dim address As String = System.Net.Dns.GetHostByName(System.Net.Dns.GetHostName).AddressList(0).ToString
		Dim server As New CServer(address, TEST_PORT)
		AddHandler server.DataInEvent, AddressOf OnServerDataIn
		server.StartServer()
		Dim client As New CClient
		client.Connect(address, TEST_PORT)
		client.Send("Grüße from ElriNia")
		Dim timeout As New CTimeOut(10)
		While (m_server_data = "" Or client.transmissions.Count > 0) And Not timeout.timed_out
			Threading.Thread.Sleep(50)
		End While
		client.Disconnect()
		server.StopServer()
		Assert.AreEqual("Grüße from ElriNia", m_server_data)
		Assert.AreEqual(0, client.transmissions.Count, "the message was not acked")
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
End Class
