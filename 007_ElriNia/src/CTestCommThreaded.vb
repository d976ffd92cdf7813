Partial Public Class CTestComm
	''' <summary>
	''' NUM_THREADS clients each send NUM_THREADS messages from their own thread with SendData, which
	''' does not wait for echoes. The server must receive all POUND_COUNT of them.
	''' </summary>
	<Test()> Public Sub ThreadedSend()
		Dim client As ClientConnection
		Dim index As Integer
		Dim clients As New Collection
		' m_server_data keeps what earlier tests of this fixture received, so only the growth counts.
		Dim server_expected As Integer = m_server_data.Count + POUND_COUNT
		For index = 1 To NUM_THREADS
			client = New ClientConnection(SERVER, PORT)
			client.Connect()
			client.PrepSend("", NUM_THREADS)
			clients.Add(client)
		Next
		For Each client In clients
			' Kept in m_threads, so Finished aborts any that are still sending.
			Dim t As New Threading.Thread(AddressOf client.SendData)
			t.Name = "SendData"
			m_threads.Add(t)
			t.Start()
		Next
		Dim timeout As New CTimeOut(POUND_COUNT)
		While m_server_data.Count < server_expected And Not timeout.timed_out
			Windows.Forms.Application.DoEvents()
		End While
		Assert.IsFalse(timeout.failed, "Timeout for ThreadedSend server data failed")
		For Each client In clients
			client.Disconnect()
		Next
	End Sub
End Class
