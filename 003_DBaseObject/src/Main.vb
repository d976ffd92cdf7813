Imports ElriNia
Imports System.threading
Imports CXML
''' <summary>
''' Client-side router: passes each incoming message to the engine registered under the message's
''' engine name.
''' </summary>
Public Class CSyncClientddd
    Private m_sync_objects As New Hashtable
    Private m_comm_client As ElriNia.CClient
    Public Function Register(ByRef engine As CBaseEngine)
        ' Keyed by engine_name, so registering a second engine with the same name replaces the
        ' first.
        m_sync_objects(engine.engine_name) = engine
    End Function

    Public Sub SetCommServer(ByRef cc As ElriNia.CClient)
        m_comm_client = cc
        ' Each call adds another handler, so calling this twice makes DataIn run twice per
        ' message.
        AddHandler m_comm_client.DataInEvent, AddressOf DataIn
    End Sub
    Public Function Send(ByVal cdp As CDataPackage) As CDataPackage
        Dim ret_cdp As New CDataPackage
        m_comm_client.Send(cdp.xml)
        ' The return value is a new empty package, not a reply; the answer, if any, arrives later
        ' through DataIn.
        Return ret_cdp
    End Function

    Public Sub DataIn(ByVal client_id As Integer, ByVal data As String)
        '------------------------------------------------
        '--Get the right component to send it to.
        Dim engine As CBaseEngine

        '-------------------------------------------------
        '  Basically,ALL data coming in, goes through here
        '  We then decide where to route it.
        '
        '  NOTE: Asynch communication will be slightly different,
        '        in that it will only need to get an answer
        '        back to the guy who has requested info.
        '-------------------------------------------------
        Dim cdp As CDataPackage
        '--Package up everything
        cdp = New CDataPackage(client_id, data)
        ' out_data is set only on this local package, and nothing here sends it back to the
        ' sender.
        If cdp.engine = "" Then
            cdp.out_data = "blank engine"
        Else
            If m_sync_objects.Contains(cdp.engine) Then
                engine = m_sync_objects(cdp.engine)
                ' Engine errors are shown in a message box and stop here, so the comm layer's
                ' event never sees them.
                Try
                    engine.ProcessDirective(cdp)
                Catch ex As Exception
                    MsgBox(ex.ToString())
                End Try
            Else
                '--Uh-oh no registered engines.
                MsgBox(cdp.engine & " resulted in no registered engines.")
                cdp.out_data = cdp.engine & " resulted in no registered engines."
            End If
        End If
    End Sub
    Public Function GetHeaderHash(ByVal xml_data As String) As Hashtable
        Dim hash As New Hashtable
        MXML.XML2Hash(xml_data, hash, "HEADER")
        Return hash
    End Function
End Class
''' <summary>
''' Router for either side of the link: holds registered engines, routes incoming messages to them
''' and announces their updates to peers.
''' </summary>
Public Class CSync
    Private m_sync_objects As New Hashtable
    Private m_comm_server As ElriNia.CServer
    Private m_comm_client As ElriNia.CClient
    ' Requests waiting in Send, by TRANSMISSION_ID: Nothing until DataIn hands over the reply.
    Private m_replies As New Hashtable
    Private Sub NotifyClientsofUpdate()

    End Sub
    ''' <summary>
    ''' Unknown names are only reported on screen; the caller gets no error.
    ''' </summary>
    Public Sub Sync(ByVal engine As String)
        If m_sync_objects.Contains(engine) Then
            Dim sync_engine As CBaseEngine = m_sync_objects(engine)
            Try
                sync_engine.RequestSync()
            Catch ex As Exception
                MsgBox(ex.ToString())
            End Try
        Else
            MsgBox(engine & " resulted in no registered engines.")
        End If
    End Sub
    Public Function Send(ByVal cdp As CDataPackage) As CDataPackage
        Dim ret_cdp As New CDataPackage
        If cdp.is_request Then
            SyncLock m_replies
                m_replies(cdp.transmission_id) = Nothing
            End SyncLock
        End If
        ' A comm client, when set, takes precedence. Otherwise the server sends to cdp.client_id,
        ' so one of the two setters must have been called first.
        If m_comm_client Is Nothing Then
            m_comm_server.Send(cdp.client_id, cdp.xml)
        Else
            '--We're probably running without a server
            m_comm_client.Send(cdp.xml)
        End If
        ' A request returns its reply, or Nothing when none comes within 5 seconds.
        If cdp.is_request Then
            Dim time_out As New CTimeOut(5)
            Do While m_replies(cdp.transmission_id) Is Nothing And Not time_out.timed_out
                Thread.Sleep(10)
            Loop
            SyncLock m_replies
                ret_cdp = m_replies(cdp.transmission_id)
                m_replies.Remove(cdp.transmission_id)
            End SyncLock
        End If
        Return ret_cdp
    End Function

    Public Function Register(ByRef engine As CBaseEngine)
        ' The engine gets a back reference before it is added, so it can send through this router
        ' as soon as it is reachable.
        engine.SetSyncServer(Me)
        m_sync_objects(engine.engine_name) = engine
        ' Registering the same engine twice adds a second handler and doubles its update notices.
        AddHandler engine.Updated, AddressOf UpdateNotification
    End Function

    Private Sub UpdateNotification(ByVal engine As CBaseEngine)
        Dim cdp As CDataPackage
        Dim hash As Hashtable
        ' Updates are announced only through a server; a router with only a comm client sends
        ' nothing here.
        If m_comm_server Is Nothing Then
            '--Nobody to sync with with, yet.
            'This is a possibilty
            Exit Sub
        End If
        '--Make it a data package, and push it out to everybody
        cdp = New CDataPackage
        hash = New Hashtable
        cdp.engine = engine.engine_name

        Dim version As Integer = engine.version
        cdp.send_to_all_clients = True

        '-------------------------------------------------------
        '--Inside the data is what directive to run "INCOMING_SYNC
        '  and the version that we have, so that the recievers
        '  can go look at the "UPDATE"
        cdp.directive = "INCOMING_SYNC"
        ' Stored as text, e.g. version 7 goes out as "7" inside the UPDATE block.
        hash("VERSION") = CStr(version)

        cdp.out_data = MXML.AssembleXML("UPDATE", MXML.BuildXML(hash, ""), "", "")

        m_comm_server.Send(cdp.client_id, cdp.xml)
    End Sub

    Public Sub SetCommClient(ByRef cc As ElriNia.CClient)
        m_comm_client = cc
        AddHandler m_comm_client.DataInEvent, AddressOf DataIn
    End Sub
    Public Sub SetCommServer(ByRef cs As ElriNia.CServer)
        m_comm_server = cs
        AddHandler m_comm_server.DataInEvent, AddressOf DataIn
    End Sub

    Public Sub DataIn(ByVal client_id As Integer, ByVal data As String)
        '------------------------------------------------
        '--Get the right component to send it to.
        Dim engine As CBaseEngine

        '-------------------------------------------------
        '  Basically,ALL data coming in, goes through here
        '  We then decide where to route it.
        '
        '  NOTE: Asynch communication will be slightly different,
        '        in that it will only need to get an answer
        '        back to the guy who has requested info.
        '-------------------------------------------------
        Dim cdp As CDataPackage
        '--Package up everything
        cdp = New CDataPackage(client_id, data)
        ' A reply to a request waiting in Send goes to that Send, not to an engine.
        SyncLock m_replies
            If m_replies.Contains(cdp.transmission_id) Then
                m_replies(cdp.transmission_id) = cdp
                Exit Sub
            End If
        End SyncLock
        If cdp.engine = "" Then
            cdp.out_data = "blank engine"
        Else
            If m_sync_objects.Contains(cdp.engine) Then
                engine = m_sync_objects(cdp.engine)
                Try
                    engine.ProcessDirective(cdp)
                Catch ex As Exception
                    MsgBox(ex.ToString())
                End Try
            Else
                '--Uh-oh no registered engines.
                MsgBox(cdp.engine & " resulted in no registered engines.")
                cdp.out_data = cdp.engine & " resulted in no registered engines."
            End If
        End If
    End Sub
    Public Function GetHeaderHash(ByVal xml_data As String) As Hashtable
        Dim hash As New Hashtable
        MXML.XML2Hash(xml_data, hash, "HEADER")
        Return hash
    End Function
End Class
