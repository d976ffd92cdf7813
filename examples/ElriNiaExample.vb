''' <summary>
''' ElriNia: a server and a client on this machine, a message echoed back; salted hashes; compression.
''' </summary>
Module ElriNiaExample
    Private m_server As ElriNia.CServer
    Private m_echo As String

    Sub Run()
        ' The server listens on the address it is given: here the host's first address.
        Dim address As String = Net.Dns.GetHostByName(Net.Dns.GetHostName).AddressList(0).ToString
        m_server = New ElriNia.CServer(address, 9401)
        AddHandler m_server.DataInEvent, AddressOf ServerDataIn
        m_server.StartServer()
        Threading.Thread.Sleep(500)
        Dim client As New ElriNia.CClient
        AddHandler client.DataInEvent, Sub(id As Integer, data As String) m_echo = data
        client.Connect(address, 9401)
        Console.WriteLine("Client connected to " & address & ":9401, sends ""hello server""")
        client.Send("hello server")
        Dim time_out As New ElriNia.CTimeOut(5)
        While m_echo Is Nothing And Not time_out.timed_out
            Threading.Thread.Sleep(10)
        End While
        Console.WriteLine("Client got back: " & If(m_echo, "nothing"))
        m_server.StopServer()

        Dim hash As String = ElriNia.ComputeHash("secret", ElriNia.HASH_TYPE.SHA256)
        Console.WriteLine("ComputeHash(secret, SHA256): " & hash)
        Console.WriteLine("VerifyHash(secret): " & ElriNia.VerifyHash("secret", ElriNia.HASH_TYPE.SHA256, hash))
        Console.WriteLine("VerifyHash(guess): " & ElriNia.VerifyHash("guess", ElriNia.HASH_TYPE.SHA256, hash))

        Dim text As String = String.Join(" ", Enumerable.Repeat("to be or not to be", 10))
        Dim packed As String = ElriNia.CompressString(text)
        Console.WriteLine("CompressString: " & text.Length & " characters -> " & packed.Length & ": " & packed)
        Console.WriteLine("DeCompressString: " & ElriNia.DeCompressString(packed))
    End Sub

    Private Sub ServerDataIn(ByVal client_id As Integer, ByVal data As String)
        Console.WriteLine("Server got from client " & client_id & ": " & data)
        m_server.Send(client_id, "echo: " & data)
    End Sub
End Module
