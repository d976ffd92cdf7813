' Uploads the plugin's site files to a remote page while a form shows progress. When the form
' loads it starts a timer, and the first tick turns the timer off and runs the build, so the work
' begins only after the window is shown. The form queues every file from the data, images and
' includes folders into a CSendFiles object, each file tagged with a folder label. It then calls
' SendFiles, which posts each file separately and raises ProgressMade back to the form's progress
' bar. All the work runs on the UI thread, so the repeated DoEvents calls are what keep the window
' repainting.
Imports System.IO
Imports System.Net
Imports CalleVo

Public Class frmBuildSite

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Const DATA_SIZE As Integer = 60000
    Private m_server As CSendFiles

    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub


    Private Sub frmBuildSite_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.txtDetails.Text = "Building Site..." & vbCrLf
        Me.tmrStart.Enabled = True
    End Sub

    Private Sub onProgressMade(ByVal value As Integer)
        ' Receives per-mille values from SendFiles, for example 250 after 3 of 12 files.
        progressUpload.Value = value
    End Sub


    Private Sub BuildSite()

        Me.cmdDone.Enabled = False

        ' AddFile only queues files, and nothing is sent until SendFiles is called below. The
        ' handler is attached before that call so the bar can follow each upload.
        m_server = New CSendFiles(g_telnetia & "/TelneTia/SendUnitData.aspx", g_common.title, "UPLOAD-CODE-PLACEHOLDER")
        AddHandler m_server.ProgressMade, AddressOf onProgressMade

        Dim result As RESULTS.result_struct
        Dim param_collection As Microsoft.VisualBasic.Collection

        Me.txtDetails.Text &= "Connecting..." & vbCrLf
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        Me.txtDetails.Text &= "Connected..." & vbCrLf
        System.Windows.Forms.Application.DoEvents()

        'Send all Data Dir files
        Me.txtDetails.Text &= "Sending Data Dir..."
        System.Windows.Forms.Application.DoEvents()

        ' GetFiles does not recurse, so this pass sends only the files directly inside data. The
        ' images and Includes folders are sent by their own calls under their own labels.
        SendDirectoryFiles(g_this_plugin_app_path & "data", "DATA")

        'Send all Images Dir files
        Me.txtDetails.Text &= vbCrLf & "Sending Images Dir..."
        System.Windows.Forms.Application.DoEvents()

        SendDirectoryFiles(g_this_plugin_app_path & "data\images", "IMAGES")

        'Send all Include Dir files
        Me.txtDetails.Text &= vbCrLf & "Sending Includes Dir..."
        System.Windows.Forms.Application.DoEvents()

        SendDirectoryFiles(g_this_plugin_app_path & "data\Includes", "INCLUDES")

        Me.txtDetails.Text &= vbCrLf & "Finalizing (This may take a minute or two)..." & vbCrLf
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()

        ' Blocks until every queued file has been posted, and the returned code decides between
        ' DONE and FAILED.
        result = m_server.SendFiles()

        Me.txtDetails.Text &= vbCrLf & "Disconnecting..." & vbCrLf
        If result.code = RESULTS.RESULT_CODES.RES_OK Then
            Me.txtDetails.Text &= "DONE!" & vbCrLf
        Else
            Me.txtDetails.Text &= "FAILED: " & result.details & vbCrLf
        End If
        System.Windows.Forms.Application.DoEvents()

        Me.cmdDone.Enabled = True

        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub SendDirectoryFiles(ByVal dirname As String, ByVal dir_title As String)

        Dim dir_info As New DirectoryInfo(dirname)
        For Each file As FileInfo In dir_info.GetFiles
            ' The label, not the path, tells the server which folder the file belongs in.
            m_server.AddFile(dirname & "\" & file.Name, dir_title)
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Application.DoEvents()
        Next

    End Sub

    Private Sub tmrStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStart.Tick
        ' The timer is disabled first so the tick runs BuildSite only once.
        Me.tmrStart.Enabled = False
        BuildSite()
        Me.Refresh()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()
    End Sub


End Class

''' <summary>
''' Keeps a list of files with their folder labels and uploads them one at a time to the address
''' given at construction, sending the user name and code with each file.
''' </summary>
Public Class CSendFiles

    Private Class CSendFile
        Private m_file As String = ""
        Private m_dirname As String = ""

        Public Sub New(ByVal filename As String, ByVal dirname As String)
            m_file = filename
            m_dirname = dirname
        End Sub

        Public ReadOnly Property filename() As String
            Get
                Return m_file
            End Get
        End Property

        Public ReadOnly Property dirname() As String
            Get
                Return m_dirname
            End Get
        End Property

    End Class

    Public Event ProgressMade(ByVal value As Integer)

    Public Sub New(ByVal server_address As String, ByVal username As String, ByVal code As String)
        m_server_address = server_address
        m_username = username
        m_code = code
    End Sub

    ''' <summary>
    ''' The dirname argument is the directory tag, not the file name.
    ''' </summary>
    Public Sub AddFile(ByVal filename As String, ByVal dirname As String)
        Dim file As New CSendFile(filename, dirname)
        m_files.Add(file)
    End Sub

    Public Function SendFiles() As RESULTS.result_struct

        ' The table is reused across files, and each pass overwrites all four keys before the XML
        ' is built.
        Dim params As New Hashtable
        Dim sFile As String
        Dim result As String = ""
        Dim server_result As String = ""
        Dim file_num As Integer = 0
        ' This is assigned only on failure, so a run without errors returns the structure's
        ' default values. When several files fail, the last failure's code and details are the
        ' ones returned.
        Dim ret_result As RESULTS.result_struct
        Dim i As Integer
        Dim error_pos As Integer

        ' If a file throws, it is skipped, no progress is raised for it, the result reports the
        ' failure, and the loop goes on.
        For Each file As CSendFile In m_files
            Try

                Dim objClient As New System.Net.WebClient()

                i = InStrRev(sFile, "/")
                sFile = file.filename
                If i < 1 Then i = InStrRev(sFile, "\")
                ' For C:\site\data\a.htm the last backslash is at 13 of 18 characters, so Right
                ' keeps the 5 characters a.htm.
                sFile = Right(sFile, Len(sFile) - i)
                result = ""

                params("USERNAME") = m_username
                params("CODE") = m_code
                params("FILENAME") = sFile
                params("DIRNAME") = file.dirname

                result = MXML.AssembleXML("NEW", MXML.BuildXML(params, ""), "", "")
                ' The XML is encoded as Base64 from the system's default code page bytes and
                ' travels in the XML_DATA query parameter, while the file body goes as the upload
                ' itself.
                result = Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(result)).Replace("+", " ")
                objClient.QueryString.Add("XML_DATA", result)

                Dim aResult As Byte() = objClient.UploadFile(m_server_address, file.filename)
                server_result = System.Text.Encoding.Default.GetString(aResult)

                ' The server's reply is searched for this text. A match records a web-service
                ' failure but does not stop the loop.
                error_pos = InStr(server_result, "THERE WAS AN ERROR")
                If error_pos > 0 Then
                    ret_result.code = RESULTS.RESULT_CODES.RESULT_CODE_WEBSERVICE_FAILED
                    ret_result.details = server_result
                End If

                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
                file_num = file_num + 1
                'create progress stuff from here
                If Me.m_files.Count > 0 Then
                    ' Progress is per-mille of the file count. A file that throws is not counted,
                    ' so any failure keeps the bar short of 1000.
                    RaiseEvent ProgressMade(CInt(file_num / m_files.Count * 1000))
                End If
            Catch ex As Exception
                ret_result.code = RESULTS.RESULT_CODES.RES_FAILURE_EXCEPTION
                ret_result.details = ex.Message
            End Try

        Next
        Return ret_result
    End Function

    Private m_server_address As String = ""
    Private m_username As String = ""
    Private m_code As String = ""

    Private m_files As New Collection

End Class
