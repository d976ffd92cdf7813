' A splash form that either enters the program or ends it. Start loads the data and closes the
' form, Tutorial runs tutorial.exe without closing anything, and Exit ends the program.
Imports CalleVo
Public Class frmSplash

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        g_exit_app = True
        Common.EndTheProgram()

    End Sub

    ''' <summary>
    ''' Closed ends the program unless Start has set this flag first. New and the window's close box
    ''' leave it False, so they end the program too.
    ''' </summary>
    Private m_dont_exit As Boolean = False
    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        'LOAD data & go to program
        m_dont_exit = True
        LoadData()
        Me.Close()

    End Sub

    Private Sub cmdTutorial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTutorial.Click
        Shell(g_app_path + "tutorial.exe", AppWinStyle.NormalFocus)
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        Me.Close()
    End Sub

    Private Sub frmSplash_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Not m_dont_exit Then Common.EndTheProgram()
    End Sub
End Class
