Option Strict On
Imports System.Net
Imports PropertyRental.Common
Imports CalleVo.RESULTS
Imports System.Text

Public Class frmCheckVersion
    Private Sub frmCheckVersion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starting the timer here defers the version check to its first tick, so the load handler
        ' returns before the check begins.
        tmrCheckVersion.Enabled = True
    End Sub
    ''' <summary>
    ''' End stops the whole process at once, so cancelling here means Main never reaches the main
    ''' form.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        End
    End Sub
    Private Sub tmrCheckVersion_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCheckVersion.Tick
        ' The timer is switched off before the check so the upgrade check runs only once.
        tmrCheckVersion.Enabled = False
        CheckForUpgrade()
    End Sub
    ''' <summary>
    ''' Reads the local VERSION from version.xml and adds USERNAME from the common data. It posts
    ''' these fields as XML to the server and reads back VERSION and SEATS. It shows the upgrade
    ''' dialog only when the server's version is higher, and closes this form on every path.
    ''' </summary>
    Public Sub CheckForUpgrade()
        Dim result As result_struct
        Dim h As New Hashtable
        Dim data1 As String
        Try
            data1 = CalleVo.FileLib.LoadDataFile(m_app_path & "version.xml", "")
        Catch ex As Exception

        End Try
        MXML.XML2Hash(data1, h, "MAIN", "")

        Dim version_id As Integer = CInt(h("VERSION"))
        g_common.Load(g_this_plugin_app_path & "data\COMMON.data")
        ' The same hashtable that holds the fields from version.xml is sent to the server, now
        ' with USERNAME added.
        h("USERNAME") = g_common.title
        data1 = SendData(g_telnetia & "/TelneTia/CheckVersion.aspx", MXML.AssembleXML("CHECKVERSION", MXML.BuildXML(h, ""), "", ""), result)
        ' SendData returns no text when it fails, and VB compares Nothing equal to an empty
        ' string, so a failed connection takes this branch.
        If data1 = "" Then
            MsgBox("Error. Cannot connect to the NoBrainerServer. This version will now run as a demo version until it can connect.")
        Else
            ' Parsing the reply into the same hashtable overwrites its VERSION key, so the next
            ' line reads the server's value, not the local one.
            MXML.XML2Hash(data1, h, "MAIN", "")
            Dim remote_version As Integer = CInt(h("VERSION"))
            g_common.seats = CInt(h("SEATS"))
            ' For example, a local version of 5 and a server version of 6 opens the upgrade
            ' dialog, while 6 and 6 skip it.
            If remote_version > version_id Then
                Dim frm As New frmAutoUpgrade
                frm.Start()
                frm.ShowDialog()
            End If
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Posts the data bytes with WebClient.UploadData and decodes the reply using the system
    ''' default code page. On any exception it fills in result and returns no text.
    ''' </summary>
    Private Function SendData(ByVal server_address As String, ByVal data As String, ByRef result As result_struct) As String
        Dim w As New System.Net.WebClient
        Dim sendbytes() As Byte
        Dim returnbytes() As Byte
        Dim result_buf As String
        Try
            sendbytes = System.Text.Encoding.Default.GetBytes(data)
            returnbytes = w.UploadData(server_address, sendbytes)
            result_buf = System.Text.Encoding.Default.GetString(returnbytes)
        Catch ex As Exception
            result.code = RESULT_CODES.CONNECTION_FAILED
            result.details = ex.ToString
        End Try
        Return result_buf
    End Function

End Class
