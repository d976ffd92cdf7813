''' <summary>
''' A user control that edits one rental property: text fields, two checked lists of features, a
''' list of photos and a map. Assigning the_property copies the object's values into the controls
''' through SetData while m_setting_data is raised. Edits flow back through CollectData, which the
''' text, selection and check handlers all call. Photos and maps picked from files are added both to
''' the shared g_images collection and to the property, which lists its photos as integer IDs
''' resolved through g_images.GetFromID. Both feature lists are rebuilt from g_property_includes
''' whenever it raises changed.
''' </summary>
Public Class ctlProperty

    ''' <summary>
    ''' Assigned through the_property; the edit and button handlers dereference it directly, so it
    ''' must be set before the user works in the control.
    ''' </summary>
    Private m_property As CPropertyCollection.CProperty
    ''' <summary>
    ''' True while SetData writes to the controls, so the TextChanged and ItemCheck events those
    ''' writes raise don't copy half-loaded values back into the property through CollectData.
    ''' </summary>
    Private m_setting_data As Boolean = False
    ''' <summary>
    ''' The photo last selected in lvImages, which cmdDelete removes; SetData resets it to Nothing
    ''' because it rebuilds the list.
    ''' </summary>
    Private m_image As CImageCollection.CImage

    Private Sub cmdAlterIncludes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAlterIncludes.Click
        Dim includesform As New frmPropertyIncludes()
        includesform.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each chosen file becomes one CImage registered in g_images and on the property, then gets
    ''' its own list item; cancelling the dialog adds nothing.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        With dlgAddPic
            .Multiselect = True
            .Filter = "Image files (*.jpg;*.png;*.gif)|*.jpg;*.png;*.gif|All Files (*.*)|*.*"
            If .ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
        End With
        Dim filenames() As String = dlgAddPic.FileNames
        Dim image_object As CImageCollection.CImage
        For Each file_name As String In filenames
            image_object = New CImageCollection.CImage(file_name)
            g_images.Add(image_object)
            m_property.AddImage(image_object)
            ' Pending window messages are processed between files, so the form keeps repainting
            ' while a large selection loads.
            Application.DoEvents()
            lvImages.Items.Add(image_object.GetImageObject())
        Next
    End Sub

    ''' <summary>
    ''' Assigning Nothing only stores it and leaves the controls showing the previous property;
    ''' otherwise SetData runs between the property's SuspendUpdate and ResumeUpdate calls.
    ''' </summary>
    Public Property the_property() As CPropertyCollection.CProperty
        Get
            the_property = m_property
        End Get
        Set(ByVal Value As CPropertyCollection.CProperty)
            m_property = Value
            If m_property Is Nothing Then
                Exit Property
            End If
            m_property.SuspendUpdate()
            SetData()
            m_property.ResumeUpdate()
        End Set
    End Property

    ''' <summary>
    ''' With several items selected only the first is shown; list items are ImageObject instances,
    ''' and m_image is looked up by their id.
    ''' </summary>
    Private Sub lvImages_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvImages.SelectedIndexChanged
        If lvImages.SelectedItems.Count < 1 Then
            Exit Sub
        End If
        Dim image_object As CImageCollection.CImage.ImageObject = lvImages.SelectedItems(0)
        picImage.Image = image_object.GetImage()
        m_image = g_images.GetFromID(image_object.id)
    End Sub

    ''' <summary>
    ''' The lists are filled here once, after subscribing; if the_property was assigned before Load,
    ''' SetData found them empty and these calls apply its checks.
    ''' </summary>
    Private Sub ctlProperty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler g_property_includes.changed, AddressOf IncludesChanged
        IncludesChanged()
    End Sub

    ''' <summary>
    ''' Both lists are rebuilt from the same g_property_includes, so every include appears in both.
    ''' Each item is checked again as m_property has it, so the next CollectData keeps its features.
    ''' </summary>
    Private Sub IncludesChanged()
        chkIncluded.Items.Clear()
        Dim include As CPropertyIncludesCollection.CPropertyInclude
        For Each include In g_property_includes
            chkIncluded.Items.Add(include, Not m_property Is Nothing AndAlso m_property.CheckIncluded(include.id))
        Next
        chkListNotIncluded.Items.Clear()
        For Each include In g_property_includes
            chkListNotIncluded.Items.Add(include, Not m_property Is Nothing AndAlso m_property.CheckNotIncluded(include.id))
        Next
    End Sub

    Private Sub SetData()
        m_setting_data = True
        txtContactInformation.Text = m_property.contact_info
        txtDetails.Text = m_property.description
        txtTitle.Text = m_property.name
        txtAddress.Text = m_property.address
        txtPointsOfInterest.Text = m_property.points_of_interest
        m_image = Nothing
        lvImages.Clear()
        picImage.Image = Nothing
        Dim image_id As Integer
        ' Each stored ID is resolved through g_images to get the item added to the list.
        For Each image_id In m_property.images
            Dim image As CImageCollection.CImage = g_images.GetFromID(image_id)
            lvImages.Items.Add(image.GetImageObject())
        Next
        ' These loops do nothing until IncludesChanged has filled the lists, and then they reset
        ' each check to match the newly assigned property.
        If chkIncluded.Items.Count > 0 Then
            For i As Integer = 0 To chkIncluded.Items.Count - 1
                Dim include As CPropertyIncludesCollection.CPropertyInclude = CType(chkIncluded.Items(i), CPropertyIncludesCollection.CPropertyInclude)
                If m_property.CheckIncluded(include.id) Then
                    chkIncluded.SetItemChecked(i, True)
                Else
                    chkIncluded.SetItemChecked(i, False)
                End If
            Next
        End If
        If chkListNotIncluded.Items.Count > 0 Then
            For i As Integer = 0 To chkListNotIncluded.Items.Count - 1
                Dim include As CPropertyIncludesCollection.CPropertyInclude = CType(chkListNotIncluded.Items(i), CPropertyIncludesCollection.CPropertyInclude)
                If m_property.CheckNotIncluded(include.id) Then
                    chkListNotIncluded.SetItemChecked(i, True)
                Else
                    chkListNotIncluded.SetItemChecked(i, False)
                End If
            Next
        End If
        ' A missing map and a map whose GetImage returns Nothing both leave picMap empty.
        Dim map_object As CImageCollection.CImage = m_property.map

        If Not map_object Is Nothing Then
            Dim map_image As Bitmap = map_object.GetImage()
            If Not map_image Is Nothing Then
                picMap.Image = map_image
            Else
                picMap.Image = Nothing
            End If
        Else
            picMap.Image = Nothing
        End If

        m_setting_data = False

    End Sub

    ''' <summary>
    ''' Every call overwrites all five text fields and replaces both feature collections from the
    ''' controls, whatever changed. For example, with includes of id 3 and 7 checked,
    ''' included_features becomes a new collection holding 3 and 7, and nothing else remains of the
    ''' old one.
    ''' </summary>
    Private Sub CollectData()
        If m_setting_data Then
            Exit Sub
        End If
        m_property.contact_info = txtContactInformation.Text
        m_property.description = txtDetails.Text
        m_property.name = txtTitle.Text
        m_property.address = txtAddress.Text
        m_property.points_of_interest = txtPointsOfInterest.Text
        Dim included_features As New Microsoft.VisualBasic.Collection()
        Dim not_included_features As New Microsoft.VisualBasic.Collection()
        Dim include As CPropertyIncludesCollection.CPropertyInclude
        For Each include In chkIncluded.CheckedItems
            included_features.Add(include.id)
        Next
        m_property.included_features = included_features
        For Each include In chkListNotIncluded.CheckedItems
            not_included_features.Add(include.id)
        Next
        m_property.not_included_features = not_included_features
    End Sub

    Private Sub txtTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTitle.TextChanged
        CollectData()
        ' Only the title handler follows the copy with m_property.Updated(); the other fields are
        ' stored without that call.
        m_property.Updated()
    End Sub

    Private Sub txtDetails_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDetails.TextChanged
        CollectData()
    End Sub

    Private Sub txtContactInformation_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactInformation.TextChanged
        CollectData()
    End Sub

    ''' <summary>
    ''' Selecting an item also re-collects; the check change itself reaches CollectData through the
    ''' ItemCheck handler.
    ''' </summary>
    Private Sub chkIncluded_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIncluded.SelectedValueChanged
        CollectData()
    End Sub

    Private Sub chkListNotIncluded_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkListNotIncluded.SelectedValueChanged
        CollectData()
    End Sub

    ''' <summary>
    ''' A check toggled by click or keyboard, selected item or not. ItemCheck comes before the new
    ''' state is in CheckedItems, so the data is collected once it is.
    ''' </summary>
    Private Sub chkIncluded_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles chkIncluded.ItemCheck, chkListNotIncluded.ItemCheck
        ' One handler serves both lists, which works because CollectData always rebuilds both
        ' collections.
        If Not m_setting_data Then
            BeginInvoke(New MethodInvoker(AddressOf CollectData))
        End If
    End Sub

    ''' <summary>
    ''' The same dialog is reused with single selection; the map image is registered in g_images
    ''' before it is set on the property.
    ''' </summary>
    Private Sub cmdSetMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetMap.Click
        Dim strFileName As String = ""
        With dlgAddPic
            .Multiselect = False
            .Filter = "Image files (*.jpg;*.png;*.gif)|*.jpg;*.png;*.gif|All Files (*.*)|*.*"
            If .ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
        End With
        strFileName = dlgAddPic.FileName
        ' An empty name after OK returns before any image is created.
        If strFileName = "" Then
            Exit Sub
        End If
        Dim map_object As New CImageCollection.CImage(strFileName)
        g_images.Add(map_object)
        m_property.SetMap(map_object)
        ' The preview is taken from the map the property now holds, not from the local object.
        picMap.Image = m_property.map.GetImageObject.GetImage()
    End Sub

    Private Sub txtAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAddress.TextChanged
        CollectData()
    End Sub

    Private Sub txtPointsOfInterest_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPointsOfInterest.TextChanged
        CollectData()
    End Sub

    Private Sub imgSpellCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgSpellCheck.Click

    End Sub

    ''' <summary>
    ''' With no photo selected nothing happens. After RemoveImage, SetData reloads every control and
    ''' clears m_image; g_images itself is left unchanged here.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If m_image Is Nothing Then
            Exit Sub
        End If
        picImage.Image = Nothing
        m_property.RemoveImage(m_image)
        SetData()
    End Sub

    ''' <summary>
    ''' The preview is cleared first, then the property is told through BlankMap to drop its map.
    ''' </summary>
    Private Sub cmdBlank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBlank.Click
        picMap.Image = Nothing
        m_property.BlankMap()
    End Sub
End Class
