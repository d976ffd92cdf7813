' Main window that reflects shared global state in its controls and sends navigation clicks to the
' shared Common routines, which load, save, generate HTML and open pages in a browser. The change
' handler copies g_common into the seat label, the purchase image and the URL box. Closing the
' window sets g_exit_app, which makes later change notifications return early, and then saves any
' pending changes. The EndProgram path goes through that same closing routine.
Imports PropertyRental
Imports CalleVo.WEB_LIB

Public Class MainForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AddHandler g_common.changed, AddressOf CommonChanged

        AddHandler Common.EndProgram, AddressOf onEndProgram

        ' Both handlers are attached before InitPlugin runs, so change or end events raised during
        ' initialization already reach this form.
        Common.InitPlugin()

    End Sub

    ''' <summary>
    ''' Saves unsaved changes as closing the window does, then ends the program.
    ''' </summary>
    Private Sub onEndProgram()
        ' Calls the closing handler with a new CancelEventArgs so that g_exit_app is set and
        ' pending data is saved before End stops the program directly.
        MainForm_Closing(Me, New System.ComponentModel.CancelEventArgs)
        End
    End Sub


    Private Sub CommonChanged()

        ' After shutdown has begun, notifications are ignored and the controls are left untouched.
        If g_exit_app Then
            Exit Sub
        End If

        lblSeats.Text = CStr(g_common.seats)

        ' The purchase image shows only below five seats: 4 shows it, and 5 or more hides it.
        If g_common.seats < 5 Then
            picBuyIt.Visible = True
        Else
            picBuyIt.Visible = False
        End If

        ' An empty title leaves g_url and the URL box at their previous values. For example,
        ' g_solmefen "x" and title "y" give "x/y".
        If g_common.title = "" Then
            Exit Sub
        End If

        g_url = g_solmefen & "/" & g_common.title

        txtURL.Text = g_url

    End Sub

    Private Sub mnuWebServerSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub navOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Common.LoadData()
    End Sub

    Private Sub navSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles navSave.Click
        Common.SaveData()
    End Sub

    Private Sub navSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As frmSettings = New frmSettings()
        frm.ShowDialog()
    End Sub

    Private Sub navPreviewSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles navPreviewSite.Click

        Common.GetHTML()

        OpenWebBrowser(g_this_plugin_app_path & "data\index.html")

    End Sub

    Private Sub navBuildSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles navBuildSite.Click

        ' Data is saved and HTML regenerated before the modal build dialog runs. The browser opens
        ' g_url only after that dialog is closed and disposed.
        Common.SaveData()

        Common.GetHTML()

        Dim frm As New frmBuildSite()
        frm.ShowDialog()
        frm.Dispose()

        OpenWebBrowser(g_url)

    End Sub

    Private Sub navTutorial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles navTutorial.Click
        Shell(g_app_path & "tutorial.exe", AppWinStyle.NormalFocus, False, -1)
    End Sub

    Private Sub MainForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The window is held to at least 800 by 600, whatever size the user drags it to.
        If Me.Width < 800 Then Me.Width = 800
        If Me.Height < 600 Then Me.Height = 600
    End Sub

    Private Sub MainForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' This flag is set before saving, so change notifications raised during SaveData return
        ' early in CommonChanged.
        g_exit_app = True

        If g_unsaved_changes Then
            Common.SaveData()
        End If

    End Sub

    Private Sub txtURL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtURL.TextChanged

    End Sub

    Private Sub txtURL_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL.DoubleClick
        OpenWebBrowser(g_url)
    End Sub

    Private Sub navTelneTia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles navTelneTia.Click
        Dim frm As New PropertyRental.frmTelneTia()
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub picBuyIt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBuyIt.Click
        ' The current title is passed to the purchase page as the USERNAME query value.
        OpenWebBrowser(g_buy_url & "?USERNAME=" & g_common.title)
    End Sub
End Class
