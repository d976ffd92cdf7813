' Wraps a CBasicCollection and keeps it in step with peers through a CSync channel, exchanging
' CDataPackage objects tagged with the engine name and a directive. Adding locally does not touch
' the collection: Add(CBasicObject) sends an ADD request, and the side that processes the
' directive runs Add(String), which builds and stores the element. Versions drive syncing:
' RequestSync sends the local collection version and merges back only newer elements, and an
' INCOMING_SYNC notice with a higher version triggers RequestSync. m_collection must be assigned
' and CollectionSet called before Updated can fire, and SetSyncServer must come before any
' directive that sends.
Option Explicit On


Imports CalleVo.RESULTS
Imports CXML


Public Class CBaseEngine


    ''' <summary>
    ''' Channel for every outgoing package; Nothing until SetSyncServer runs.
    ''' </summary>
    Protected m_sync As CSync
    Protected m_engine_name As String = ""
    Protected m_collection As CBasicCollection

    ''' <summary>
    ''' Raised with this engine each time the collection raises changed, once CollectionSet has
    ''' wired the handler.
    ''' </summary>
    Public Event Updated(ByVal engine As CBaseEngine)

    Sub New(ByVal engine_name As String)
        m_engine_name = engine_name
    End Sub

    ''' <summary>
    ''' Call only after m_collection is assigned; calling it twice attaches the handler twice, so
    ''' each change would raise Updated twice.
    ''' </summary>
    Protected Sub CollectionSet()
        AddHandler m_collection.changed, AddressOf CollectionUpdated
    End Sub


    Public Sub SetSyncServer(ByRef cs As CSync)

        m_sync = cs
    End Sub

    Private Sub CollectionUpdated()

        Debug.WriteLine("BLA: " & m_collection.Count)
        RaiseEvent Updated(Me)
    End Sub


    ''' <summary>
    ''' Receiving side of ADD: creates an instance of the collection's element type, late-binds
    ''' LoadXML on it, and stores it only if loading reported no error.
    ''' </summary>
    Overridable Function Add(ByVal in_xml As String) As result_struct
        Dim result As result_struct
        Dim new_object As Object


        new_object = Activator.CreateInstance(m_collection.base_object_type)
        result = CType(new_object.LoadXML(in_xml), result_struct)
        If result.code <> RESULT_CODES.RES_NO_ERROR Then
            Return result
        End If

        result = m_collection.Add(CType(new_object, CBasicObject))

        If result.code <> RESULT_CODES.RES_NO_ERROR Then
            Return result
        End If

        Return result

    End Function

    ''' <summary>
    ''' Returns True when the directive is one every engine shares, so ProcessDirective stops there;
    ''' REQUEST_SYNC and ADD answer through m_sync with the same package. Example: a peer announces
    ''' VERSION 12 while the local collection is at 9, so RequestSync pulls the elements newer than
    ''' 9.
    ''' </summary>
    Protected Function PreProcessDirective(ByVal cdp As CDataPackage) As Boolean

        Dim did_process As Boolean = False
        Dim hash As Hashtable
        Dim version As Integer
        Dim result As result_struct
        Dim hash2 As Hashtable
        Dim v2 As Integer

        Select Case cdp.directive
            Case "REQUEST_SYNC"
                did_process = True
                hash = New Hashtable
                MXML.XML2Hash(cdp.in_data, hash, "MAIN")
                ' A missing VERSION converts to 0, and GetSyncData(0) returns every element.
                version = CInt(hash("VERSION"))
                cdp.out_data = GetSyncData(version)


                m_sync.Send(cdp)
            Case "ADD"
                cdp.result = Add(cdp.in_data)
                cdp.out_data = "ADDED"
                did_process = True
                m_sync.Send(cdp)
            Case "INCOMING_SYNC"
                did_process = True
                hash2 = New Hashtable
                result = MXML.XML2Hash(cdp.in_data, hash2, "MAIN")
                v2 = CInt(hash2("VERSION"))
                ' Equal or lower versions are ignored, so repeating the current version causes no
                ' traffic.
                If v2 > m_collection.version Then
                    RequestSync()
                End If

        End Select
        Return did_process
    End Function


    ''' <summary>
    ''' A Nothing reply becomes RES_COMM_FAILURE, and a reply carrying an error is returned without
    ''' loading anything.
    ''' </summary>
    Overridable Function RequestSync() As result_struct
        Dim hash As New Hashtable
        Dim in_dp As CDataPackage
        Dim cdp As New CDataPackage
        Dim result As result_struct

        hash("VERSION") = m_collection.version.ToString
        cdp.engine = m_engine_name
        cdp.directive = "REQUEST_SYNC"
        cdp.out_data = MXML.AssembleXML( _
                "REQUEST", MXML.BuildXML(hash), "")
        cdp.is_request = True
        in_dp = m_sync.Send(cdp)
        If in_dp Is Nothing Then
            result.code = RESULT_CODES.RES_COMM_FAILURE
            result.details = "The idp was nothing"
        Else
            result = in_dp.result
            If result.code <> RESULT_CODES.RES_NO_ERROR Then
                Return result
            End If
            ' Matching ids are replaced and new ones appended, each bumping the local version.
            result = m_collection.LoadXML(in_dp.in_data)
        End If
        Return result
    End Function

    Protected Overridable Function GetSyncData(ByVal version As Integer) As String

        Return m_collection.GetXML(version)
    End Function


    ''' <summary>
    ''' Sends the object as an ADD request instead of storing it; storing happens where that
    ''' directive is processed. The reply's result is returned.
    ''' </summary>
    Overridable Function Add(ByVal obj As CBasicObject) As result_struct

        Dim in_dp As CDataPackage
        Dim out_dp As New CDataPackage
        Dim result As result_struct

        in_dp = New CDataPackage

        If m_sync Is Nothing Then
            MsgBox("Not connected")
            result.code = RESULT_CODES.RES_COMM_FAILURE
            result.details = "Not connected"
            Return result
        End If
        out_dp.engine = m_engine_name
        out_dp.directive = "ADD"
        out_dp.out_data = MXML.AssembleXML("NEW", _
            obj.GetXML, "")
        out_dp.is_request = True
        in_dp = m_sync.Send(out_dp)


        If in_dp Is Nothing Then
            result.code = RESULT_CODES.RES_COMM_FAILURE
            result.details = "The in_dp was nothing"
        Else
            result = in_dp.result
            Return result
        End If

        Return result

    End Function



    ''' <summary>
    ''' An override can call this first to reuse the shared directives, then handle its own.
    ''' </summary>
    Overridable Sub ProcessDirective(ByRef cdp As CDataPackage)

        If PreProcessDirective(cdp) Then
            Exit Sub
        End If

        Select Case cdp.directive
        End Select

    End Sub

    ReadOnly Property version() As Integer

        Get
            Return m_collection.version
        End Get
    End Property


    ''' <summary>
    ''' The file name is relative, so "units" writes units.data in the current directory.
    ''' </summary>
    Function SaveData() As result_struct

        Return m_collection.Save(m_engine_name & ".data")

    End Function

    Function LoadData() As result_struct

        Return m_collection.Load(m_engine_name & ".data")

    End Function

    ReadOnly Property the_collection() As CBasicCollection
        Get
            Return m_collection
        End Get
    End Property

    ReadOnly Property engine_name() As String
        Get
            Return m_engine_name
        End Get
    End Property


End Class
