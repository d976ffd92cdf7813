''' <summary>
''' A flat as a caller of DBaseObject would write it: its fields saved as XML by name.
''' </summary>
Public Class Flat
    Inherits DBaseObject.CBasicObject
    ''' <summary>
    ''' Each XMLExport gives the XML tag and the value type that the field is saved under.
    ''' </summary>
    <DBaseObject.XMLExport("NAME", DBaseObject.XMLExportAttribute.EXPORT_TYPE.EX_STRING)> Public m_name As String
    <DBaseObject.XMLExport("ROOMS", DBaseObject.XMLExportAttribute.EXPORT_TYPE.EX_INTEGER)> Public m_rooms As Integer
    ''' <summary>
    ''' This parameterless constructor must be declared explicitly, because declaring New(name,
    ''' rooms) removes the default one.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal name As String, ByVal rooms As Integer)
        m_name = name
        m_rooms = rooms
    End Sub
End Class

Public Class FlatCollection
    Inherits DBaseObject.CBasicCollection
    Public Sub New()
        ' Tells the base collection that its items are Flat objects.
        m_base_object_type = GetType(Flat)
    End Sub
End Class

Public Class FlatEngine
    Inherits DBaseObject.CBaseEngine
    Public Sub New()
        ' "FLATS" is the name passed to the base engine, and it is the same name the client passes
        ' to Sync.
        MyBase.New("FLATS")
        m_collection = New FlatCollection
        ' CollectionSet is called only after m_collection is assigned.
        CollectionSet()
    End Sub
End Class

''' <summary>
''' DBaseObject: a server engine and a client engine kept in sync over ElriNia on this machine.
''' </summary>
Module DBaseObjectExample
    Sub Run()
        ' The host's first address is used both for the server to listen on and for the client to
        ' connect to.
        Dim address As String = Net.Dns.GetHostByName(Net.Dns.GetHostName).AddressList(0).ToString
        Dim server_engine As New FlatEngine
        server_engine.the_collection.Add(New Flat("Sea Breeze", 2))
        server_engine.the_collection.Add(New Flat("Old Mill", 3))
        Dim server As New ElriNia.CServer(address, 9402)
        Dim server_sync As New DBaseObject.CSync
        ' The server's engine is registered with its CSync before StartServer is called.
        server_sync.SetCommServer(server)
        server_sync.Register(server_engine)
        server.StartServer()
        ' The half second gives the listener time to start before the client connects.
        Threading.Thread.Sleep(500)

        Dim client As New ElriNia.CClient
        client.Connect(address, 9402)
        Dim client_engine As New FlatEngine
        Dim client_sync As New DBaseObject.CSync
        ' The client engine starts empty, so the first client line prints "nothing".
        client_sync.SetCommClient(client)
        client_sync.Register(client_engine)
        Console.WriteLine("Server (" & address & ":9402) holds: " & Names(server_engine))
        Console.WriteLine("Client holds: " & Names(client_engine))
        ' Sync asks for the engine registered under "FLATS", which fills the client engine with
        ' the server's flats.
        client_sync.Sync("FLATS")
        Console.WriteLine("Client holds after Sync: " & Names(client_engine))
        ' The flat is added on the client side; the server's list printed next shows what the
        ' server holds afterwards.
        Dim result As CalleVo.RESULTS.result_struct = client_engine.Add(New Flat("Harbour View", 1))
        Console.WriteLine("Client Add(Harbour View) code " & CInt(result.code) & "; server holds: " & Names(server_engine))
        server.StopServer()
    End Sub

    Private Function Names(ByVal engine As DBaseObject.CBaseEngine) As String
        Dim list As New List(Of String)
        ' Each item is cast to Flat, so the collection must hold only Flat objects.
        For Each flat As Flat In engine.the_collection
            list.Add(flat.m_name & " (rooms: " & flat.m_rooms & ")")
        Next
        Return If(list.Count = 0, "nothing", String.Join(", ", list))
    End Function
End Module
