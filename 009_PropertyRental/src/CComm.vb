' Sends data to a web server over HTTP on a background thread while the calling thread polls and
' pumps Windows Forms messages until the worker finishes or 100 seconds pass. SendData posts
' base64-encoded text, given directly or built as an XML REQUEST document from a Hashtable, and
' SendFile uploads a file with optional base64 header text. Inputs reach the worker through shared
' fields, and results come back through m_in_data, m_done and m_error, so one CComm carries one
' transfer at a time. Each attempt sets g_comm to STARTED and then STOPPED, and after four failed
' attempts ERRORED is set and an exception thrown.
Option Explicit On
Option Strict On

Imports System.Collections

Public Class CComm

    ''' <summary>
    ''' These fields are shared with the worker thread, which reads the address, outgoing data, file
    ''' name and header and writes m_in_data, m_done and m_error.
    ''' </summary>
    Private m_address As String
    Private m_out_data As String
    Private m_in_data As String
    Private m_done As Boolean = False
    Private m_error As Boolean = False
    Private m_filename As String = ""
    Private m_header_data As String = ""

    ''' <summary>
    ''' Measured in seconds against TimeSpan.TotalSeconds.
    ''' </summary>
    Private Const TIMEOUT_LENGTH As Integer = 100

    ''' <summary>
    ''' With an empty request_type no header XML is built and an empty string is passed as the
    ''' header.
    ''' </summary>
    Public Function SendData(ByVal server_address As String, ByVal data_hash As Hashtable, Optional ByVal request_type As String = "") As String

        Dim xml As String = ""

        Dim header As String = ""
        If request_type <> "" Then
            Dim hash As New Hashtable

            hash.Item("REQUEST") = request_type
            header = MXML.BuildXML(hash, "")
        End If

        ' The Hashtable entries become the body under a REQUEST root, and the string overload
        ' below does the sending.
        xml = MXML.AssembleXML("REQUEST", MXML.BuildXML(data_hash, ""), header, "")

        Return SendData(server_address, xml)
    End Function

    Public Function SendData(ByVal server_address As String, ByVal data As String) As String

        m_out_data = data
        m_address = server_address
        ' Three retries allow up to four attempts: failures at 3, 2 and 1 count down, and a
        ' failure at 0 throws.
        Dim retries As Integer = 3
        While True
            ' Both flags are reset on each attempt, or the previous attempt's m_done would end the
            ' wait at once.
            m_error = False
            m_done = False

            g_comm.status = CommEventManager.TRANSMISSION_STATUS.STARTED

            Dim tstart As DateTime

            Dim subthread As New System.Threading.Thread(AddressOf SendDataThreaded)
            subthread.Start()

            tstart = Date.Now
            While (Not m_done)
                ' Duration makes the negative start-minus-now span positive: after 101 seconds the
                ' span is -101, becomes 101, exceeds 100 and ends the attempt as an error.
                Dim tspan As TimeSpan = tstart.Subtract(Date.Now).Duration()
                If tspan.TotalSeconds > TIMEOUT_LENGTH Then
                    m_error = True
                    m_done = True
                End If
                ' DoEvents lets the form handle messages, including repaints from
                ' TransmissionStatus listeners, while the worker runs.
                System.Windows.Forms.Application.DoEvents()
            End While

            g_comm.status = CommEventManager.TRANSMISSION_STATUS.STOPPED

            If (Not m_error) Then
                Exit While
            Else
                If (retries > 0) Then
                    retries -= 1
                Else
                    g_comm.status = CommEventManager.TRANSMISSION_STATUS.ERRORED
                    Throw New Exception("Data transmission failed")
                End If
            End If

        End While
        ' Holds the response text decoded by the worker thread.
        Return (m_in_data)
    End Function


    Private Sub SendDataThreaded()
        Dim http_client As New Net.WebClient

        Dim out_data() As Byte
        Dim in_data() As Byte

        Try
            ' Text goes to default-code-page bytes, then to base64, then back to bytes, so the
            ' body the server receives is the base64 form of the text.
            out_data = System.Text.Encoding.Default.GetBytes(System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(m_out_data)))

            ' UploadData sends a POST by default and blocks this worker until the response
            ' arrives.
            in_data = http_client.UploadData(m_address, out_data)
            m_in_data = System.Text.Encoding.Default.GetString(in_data)
            m_done = True
        Catch ex As System.Exception
            m_error = True
            m_done = True
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same retry and timeout loop as SendData; an empty header_data sends no custom
    ''' header.
    ''' </summary>
    Public Function SendFile(ByVal server_address As String, ByVal filename As String, ByVal header_data As String) As String

        m_filename = filename
        m_address = server_address
        m_header_data = header_data
        Dim retries As Integer = 3
        While True
            m_error = False
            m_done = False

            g_comm.status = CommEventManager.TRANSMISSION_STATUS.STARTED

            Dim tstart As DateTime

            Dim subthread As New System.Threading.Thread(AddressOf SendFileThreaded)
            subthread.Start()

            tstart = Date.Now
            While (Not m_done)
                Dim tspan As TimeSpan = tstart.Subtract(Date.Now).Duration()
                If tspan.TotalSeconds > TIMEOUT_LENGTH Then
                    m_error = True
                    m_done = True
                End If
                System.Windows.Forms.Application.DoEvents()
            End While

            g_comm.status = CommEventManager.TRANSMISSION_STATUS.STOPPED

            If (Not m_error) Then
                Exit While
            Else
                If (retries > 0) Then
                    retries -= 1
                Else
                    g_comm.status = CommEventManager.TRANSMISSION_STATUS.ERRORED
                    Throw New Exception("Data transmission failed")
                End If
            End If
        End While
        Return (m_in_data)
    End Function


    Private Sub SendFileThreaded()
        Dim data() As Byte

        Dim http_client As New Net.WebClient
        Try
            Dim header_collection As New System.Net.WebHeaderCollection
            If (m_header_data <> "") Then
                ' Base64 keeps header text with line breaks or non-ASCII characters as plain ASCII
                ' in the HTTP header.
                header_collection.Item("XTREME_HEADER") = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(m_header_data))
                http_client.Headers = header_collection
            End If
            ' UploadFile posts the file as multipart form data and returns the response body.
            data = http_client.UploadFile(m_address, m_filename)
            m_in_data = System.Text.Encoding.Default.GetString(data)
            m_done = True
        Catch ex As System.Exception
            m_error = True
            m_done = True
        End Try
    End Sub

End Class
