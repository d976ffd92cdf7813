' Edits the splash page's text and picture, keeping the form's controls and the shared g_splash
' object in step in both directions. On load it fills the help label from an embedded resource,
' subscribes SetData to g_splash.changed, then calls SetData to fill the boxes. After that, each
' box's TextChanged handler calls CollectData, which copies the boxes back into g_splash. The
' image buttons either pick a file, add it to g_images and make it the splash map, or blank the
' map.
Imports DBaseObject
Imports System.Reflection

Public Class ctlSplash
    ''' <summary>
    ''' True while SetData fills the boxes, so their TextChanged handlers do not write half-loaded
    ''' values back into g_splash, nor enable the page.
    ''' </summary>
    Dim m_setting_data As Boolean = False

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Every Text assignment below fires that box's TextChanged handler, so the flag is raised
    ''' before the first one and lowered only after the picture is set. The method runs on load and
    ''' again each time g_splash raises changed.
    ''' </summary>
    Private Sub SetData()
        m_setting_data = True

        Me.txtDetails.Text = g_splash.details
        Me.txtTitle.Text = g_splash.name
        Me.txtContactInfo.Text = g_splash.contact_informaion
        Me.txtSlogan.Text = g_splash.slogan
        Me.txtWebAddress.Text = g_splash.web_address
        Me.txtEmail.Text = g_splash.email_address

        ' The picture is cleared first, so it stays empty when g_splash has no map or the map
        ' yields no bitmap.
        Me.picImage.Image = Nothing
        Dim bmp As System.Drawing.Bitmap
        Dim img As CImageCollection.CImage = g_splash.map
        If img IsNot Nothing Then
            bmp = img.GetImage
            If bmp IsNot Nothing Then
                Me.picImage.Image = bmp
            Else
                Me.picImage.Image = Nothing
            End If
        Else
            Me.picImage.Image = Nothing
        End If
        m_setting_data = False

    End Sub
    ''' <summary>
    ''' Copies all six boxes, not just the one that changed, so one keystroke in any box leaves
    ''' g_splash matching the whole form.
    ''' </summary>
    Private Sub CollectData()

        If m_setting_data Then Exit Sub

        g_splash.details = Me.txtDetails.Text
        g_splash.name = Me.txtTitle.Text
        g_splash.contact_informaion = Me.txtContactInfo.Text
        g_splash.slogan = Me.txtSlogan.Text
        g_splash.web_address = Me.txtWebAddress.Text
        g_splash.email_address = Me.txtEmail.Text

    End Sub
    Private Sub ctlSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetHelp()

        ' This is subscribed before the first SetData, so later changes made to g_splash from
        ' elsewhere also refill this page.
        AddHandler g_splash.changed, AddressOf Me.SetData

        SetData()

    End Sub
    Private Sub SetHelp()

        Dim contents As String

        Try
            Dim asmb As Assembly = Assembly.GetExecutingAssembly
            Dim default_namespace As String = asmb.GetName().Name

            ' The help text comes from a fixed resource name compiled into the assembly, not from
            ' a file on disk.
            Dim stream As System.IO.Stream = asmb.GetManifestResourceStream("PropertyRental.Splash.txt")
            If stream IsNot Nothing Then
                Dim reader As System.IO.StreamReader = New System.IO.StreamReader(stream)
                contents = reader.ReadToEnd
                reader.Close()
            End If
            Me.lblHelp.Text = contents

        Catch ex As Exception

        End Try

    End Sub
    Private Sub chkPageActive_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPageActive.CheckedChanged

        ' This records the splash page's enabled state through g_common, whether the box is ticked
        ' by hand or by the text handlers below.
        g_common.SetPageStatus(CRentalCommon.ENABLE_PAGE.SPLASH, chkPageActive.Checked)

    End Sub
    Private Sub cmdSelectImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectImage.Click

        Dim filename As String = ""

        With Me.dlgAddPic
            .Multiselect = False
            .Filter = "Image files (*.jpg;*.png;*.gif)|*.jpg;*.png;*.gif|All Files (*.*)|*.*"
            If .ShowDialog() = DialogResult.OK Then
                filename = .FileName
            End If
        End With

        ' An empty filename means the dialog was cancelled, so g_images, g_splash and the picture
        ' are left unchanged.
        If filename <> "" Then
            Dim image As New CImageCollection.CImage(filename)
            g_images.Add(image)
            g_splash.SetMap(image)
            ' The preview is read back through g_splash.map rather than loaded from the file, so
            ' it shows what g_splash now holds.
            picImage.Image = g_splash.map.GetImageObject.GetImage
        End If

    End Sub

    Private Sub txtTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTitle.TextChanged

        CollectData()

        ' Unlike the slogan, details, web and email boxes, the title box does not tick
        ' chkPageActive.
        If Me.txtTitle.Text <> "" Then
            ActivateHelp()
        End If

    End Sub

    Private Sub imgSpellCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgSpellCheck.Click

    End Sub
    Public Sub ActivateHelp()

        Dim m, n As Integer

    End Sub

    Private Sub cmdBlank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBlank.Click

        picImage.Image = Nothing
        ' This clears both the preview and the map held in g_splash.
        g_splash.BlankMap()

    End Sub

    Private Sub txtContactInfo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtContactInfo.TextChanged
        ' Like the title, contact info is collected but does not tick chkPageActive.
        CollectData()
    End Sub

    Private Sub txtSlogan_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSlogan.TextChanged
        ' Only typing marks the page enabled; text filled in by SetData leaves it as it is.
        If Not m_setting_data Then Me.chkPageActive.Checked = True
        CollectData()
    End Sub

    Private Sub txtDetails_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDetails.TextChanged
        If Not m_setting_data Then Me.chkPageActive.Checked = True
        CollectData()
    End Sub

    Private Sub txtWebAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWebAddress.TextChanged
        If Not m_setting_data Then Me.chkPageActive.Checked = True
        CollectData()
    End Sub

    Private Sub txtEmail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmail.TextChanged
        If Not m_setting_data Then Me.chkPageActive.Checked = True
        CollectData()
    End Sub
End Class
