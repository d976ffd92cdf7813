''' <summary>
''' The sync over ElriNia on this machine: a server router and a client router, each holding a
''' SyncNoteEngine of the same name.
''' </summary>
<TestFixture()> Public Class SyncTests
    Private m_server As ElriNia.CServer

    ''' <summary>
    ''' Starts a server on the host's first address (the address the client is given too), with a router for
    ''' server_engine unless it is Nothing, and returns a client engine connected to it.
    ''' </summary>
    Private Function Connect(ByVal port As Integer, ByVal server_engine As SyncNoteEngine) As SyncNoteEngine
        Dim address As String = Net.Dns.GetHostByName(Net.Dns.GetHostName).AddressList(0).ToString
        m_server = New ElriNia.CServer(address, port)
        If server_engine IsNot Nothing Then
            Dim server_sync As New CSync
            server_sync.SetCommServer(m_server)
            server_sync.Register(server_engine)
        End If
        m_server.StartServer()
        Threading.Thread.Sleep(500)
        Dim client As New ElriNia.CClient
        client.Connect(address, port)
        Dim client_sync As New CSync
        Dim client_engine As New SyncNoteEngine
        client_sync.SetCommClient(client)
        client_sync.Register(client_engine)
        Return client_engine
    End Function

    <TearDown()> Public Sub StopServer()
        m_server.StopServer()
    End Sub

    <Test()> Public Sub AddFromClient()
        Dim server_engine As New SyncNoteEngine
        Dim client_engine As SyncNoteEngine = Connect(9311, server_engine)
        Dim note As New SyncNote("from the client")
        Assert.AreEqual(CalleVo.RESULTS.RESULT_CODES.RES_OK, client_engine.Add(note).code)
        Assert.AreEqual("from the client", server_engine.the_collection.GetFromID(note.id).m_text)
    End Sub

    <Test()> Public Sub SyncToClient()
        Dim server_engine As New SyncNoteEngine
        server_engine.the_collection.Add(New SyncNote("one"))
        server_engine.the_collection.Add(New SyncNote("two"))
        Dim client_engine As SyncNoteEngine = Connect(9312, server_engine)
        Assert.AreEqual(CalleVo.RESULTS.RESULT_CODES.RES_OK, client_engine.RequestSync().code)
        Assert.AreEqual(2, client_engine.the_collection.Count)
    End Sub

    <Test()> Public Sub SyncOfInvalidNoteFails()
        ' The server holds a note without text, which fails validation when the client loads it.
        Dim server_engine As New SyncNoteEngine
        server_engine.the_collection.Add(New SyncNote(""))
        Dim client_engine As SyncNoteEngine = Connect(9315, server_engine)
        Assert.AreNotEqual(CalleVo.RESULTS.RESULT_CODES.RES_OK, client_engine.RequestSync().code)
    End Sub

    <Test()> Public Sub UpdateReachesClient()
        ' The server announces its new version, and the client pulls what it lacks.
        Dim server_engine As New SyncNoteEngine
        Dim client_engine As SyncNoteEngine = Connect(9314, server_engine)
        server_engine.the_collection.Add(New SyncNote("announced"))
        Dim time_out As New ElriNia.CTimeOut(5)
        Do While client_engine.the_collection.Count = 0 And Not time_out.timed_out
            Threading.Thread.Sleep(10)
        Loop
        Assert.AreEqual(1, client_engine.the_collection.Count)
    End Sub

    <Test()> Public Sub RequestWithoutReply()
        ' No router on the server side, so the request is never answered.
        Dim client_engine As SyncNoteEngine = Connect(9313, Nothing)
        Assert.AreEqual(CalleVo.RESULTS.RESULT_CODES.RES_COMM_FAILURE, client_engine.RequestSync().code)
    End Sub
End Class

Public Class SyncNote
    Inherits CBasicObject
    <XMLExport("TEXT", XMLExportAttribute.EXPORT_TYPE.EX_STRING)> Public m_text As String
    Public Sub New()
    End Sub
    Public Sub New(ByVal text As String)
        m_text = text
    End Sub
    ' A note is valid only with text.
    Public Overrides Function Validator() As CalleVo.RESULTS.result_struct
        Dim retval As CalleVo.RESULTS.result_struct
        If m_text = "" Then retval.code = CalleVo.RESULTS.RESULT_CODES.FAILURE_ILLEGAL_ARGUMENT
        Return retval
    End Function
End Class

Public Class SyncNoteCollection
    Inherits CBasicCollection
    Public Sub New()
        m_base_object_type = GetType(SyncNote)
    End Sub
End Class

Public Class SyncNoteEngine
    Inherits CBaseEngine
    Public Sub New()
        MyBase.New("NOTES")
        m_collection = New SyncNoteCollection
        CollectionSet()
    End Sub
End Class
