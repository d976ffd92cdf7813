''' <summary>
''' The Properties tab: the tree of locations, buildings and apartments, and beside it the editor
''' of the item the tree selects. A location has no control of its own; its fields are on pnlLocation.
''' </summary>
Public Class ctlHome

    Private m_location As CLocationCollection.CLocation
    ''' <summary>
    ''' While True, CollectData does nothing, so the change events raised as SetData fills the
    ''' controls don't write half-loaded values back into m_location.
    ''' </summary>
    Private m_setting_data As Boolean = False

    Private Sub ctlHome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbCountry.Items.AddRange(g_locations.GetCountryArray())
    End Sub

    ''' <summary>
    ''' The editor is made visible before it is given its item, so a ctlProperty or ctlUnit shown for
    ''' the first time has loaded its include lists when SetData checks them.
    ''' </summary>
    Private Sub CtlTree1_ItemSelected(ByVal type As ITEM_TYPE, ByVal id As Integer) Handles CtlTree1.ItemSelected
        pnlLocation.Visible = (type = ITEM_TYPE.LOCATION)
        CtlProperty1.Visible = (type = ITEM_TYPE.PROP)
        CtlUnit1.Visible = (type = ITEM_TYPE.UNIT)
        Select Case type
            Case ITEM_TYPE.LOCATION
                m_location = g_locations.GetFromID(id)
                m_location.SuspendUpdate()
                SetData()
                m_location.ResumeUpdate()
            Case ITEM_TYPE.PROP
                CtlProperty1.the_property = g_properties.GetFromID(id)
            Case ITEM_TYPE.UNIT
                CtlUnit1.unit = g_units.GetFromID(id)
        End Select
    End Sub

    Private Sub SetData()
        m_setting_data = True
        txtName.Text = m_location.name
        txtDescription.Text = m_location.description
        ' Clearing the country first empties the states; SetCombo then selects the location's
        ' country, whose change handler lists its states, and leaves both empty for id 0.
        cmbCountry.SelectedIndex = -1
        SetCombo(cmbCountry, CInt(m_location.country))
        SetCombo(cmbState, CInt(m_location.state))
        Dim map_object As CImageCollection.CImage = m_location.map
        If Not map_object Is Nothing Then
            picMap.Image = map_object.GetImage()
        Else
            picMap.Image = Nothing
        End If
        m_setting_data = False
    End Sub

    Private Sub CollectData()
        If m_setting_data Then
            Exit Sub
        End If
        m_location.name = txtName.Text
        m_location.description = txtDescription.Text
        m_location.country = SelectedId(cmbCountry)
        m_location.state = SelectedId(cmbState)
    End Sub

    ''' <summary>
    ''' The id of the combo's selected item as the text CLocation takes; "0" when none is selected.
    ''' </summary>
    Private Function SelectedId(ByVal cmb As ComboBox) As String
        If cmb.SelectedItem Is Nothing Then
            Return "0"
        End If
        Return CStr(CType(cmb.SelectedItem, CItemArray.CItemObject).id)
    End Function

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        CollectData()
        ' As with a building's title, the name change calls Updated so the tree shows it.
        m_location.Updated()
    End Sub

    Private Sub txtDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged
        CollectData()
    End Sub

    Private Sub cmbCountry_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCountry.SelectedIndexChanged
        cmbState.Items.Clear()
        If Not cmbCountry.SelectedItem Is Nothing Then
            cmbState.Items.AddRange(g_locations.GetStateArray(CType(cmbCountry.SelectedItem, CItemArray.CItemObject).id))
        End If
        CollectData()
    End Sub

    Private Sub cmbState_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbState.SelectedIndexChanged
        CollectData()
    End Sub

    Private Sub cmdSetMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetMap.Click
        With dlgAddPic
            .Multiselect = False
            .Filter = "Image files (*.jpg;*.png;*.gif)|*.jpg;*.png;*.gif|All Files (*.*)|*.*"
            If .ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
        End With
        Dim map_object As New CImageCollection.CImage(dlgAddPic.FileName)
        g_images.Add(map_object)
        m_location.SetMap(map_object)
        picMap.Image = m_location.map.GetImageObject.GetImage()
    End Sub

    Private Sub cmdBlank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBlank.Click
        picMap.Image = Nothing
        m_location.BlankMap()
    End Sub
End Class
