Public Class ctlUnit
    Inherits System.Windows.Forms.UserControl

#Region "member attributes declaration"
    Private m_unit As CUnitCollection.CUnit
    ''' <summary>
    ''' While True, CollectData returns at once, so filling the controls from the unit does not
    ''' write those same values back into it.
    ''' </summary>
    Private m_setting_data As Boolean = False
    Private m_image As CImageCollection.CImage
#End Region

#Region "constructor"
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

    Private Sub cmdAlterIncludes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAlterIncludes.Click
        ' The dialog is modal. Any change it makes to g_unit_includes reaches these lists through
        ' the changed handler.
        Dim frm As New frmUnitIncludes
        frm.ShowDialog()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim files() As String
        Dim file As String
        Dim image As CImageCollection.CImage

        With dlgAddPic
            .Multiselect = True
            .Filter = "Image files (*.jpg;*.png;*.gif)|*.jpg;*.png;*.gif|All Files (*.*)|*.*"
            If .ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            files = .FileNames
        End With

        For Each file In files
            'Make a new image using  the filename
            image = New CImageCollection.CImage(file)
            'Add it to the main image collection
            g_images.Add(image)
            'Add it to our unit's image collection
            m_unit.AddImage(image)

            'This was needed to make sure local filename variable got updated
            Application.DoEvents()
            'Add the filename to the list box which holds all our image filenames
            lvImages.Items.Add(image.GetImageObject)
        Next

    End Sub

    Public Property unit() As CUnitCollection.CUnit
        Get
            Return m_unit
        End Get
        Set(ByVal Value As CUnitCollection.CUnit)
            m_unit = Value
            ' With no unit the controls keep whatever they last showed.
            If m_unit Is Nothing Then Exit Property

            'Temporarily disable updating the unit.
            '(We don't want a never ending loop)
            m_unit.SuspendUpdate()

            'Set our controls to reflect the new unit
            Me.SetData()

            'reenable uodating the unit (because of this data 
            '  possibly being an alteration
            m_unit.ResumeUpdate()
        End Set
    End Property

    Private Sub lvImages_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvImages.SelectedIndexChanged
        If lvImages.SelectedItems.Count < 1 Then Exit Sub
        ' Items are added as ImageObject in cmdAdd and SetData, so the cast holds.
        Dim imgobj As CImageCollection.CImage.ImageObject = CType(lvImages.SelectedItems(0), CImageCollection.CImage.ImageObject)
        picImage.Image = imgobj.GetImage()
        ' m_image is the entry Delete will act on. It is looked up by id in the shared collection,
        ' not taken from the list item.
        m_image = g_images.GetFromID(imgobj.id)

    End Sub

    Private Sub ctlUnit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'We need some events so we can see when the items in the 'unit_includes' list change
        AddHandler g_unit_includes.changed, AddressOf IncludesChanged

        'since these items probably existed before we compiled the event list, we need to 
        'call the routine manually - to set the pre-existing items up.
        Call IncludesChanged()
    End Sub


    ''' <summary>
    ''' Both lists are rebuilt from the full set of includes, so they always hold the same items.
    ''' Each item is checked again as the unit has it, so the next CollectData keeps its includes.
    ''' </summary>
    Private Sub IncludesChanged()
        'Check if the included/not included list to ensure the same items appear

        Dim item As CUnitIncludesCollection.CUnitInclude

        'Remove items that maybe there but no longer needed.
        Me.chkIncluded.Items.Clear()

        ' Put back are the included items
        For Each item In g_unit_includes
            chkIncluded.Items.Add(item, Not m_unit Is Nothing AndAlso m_unit.CheckIncluded(item.id))
        Next

        'Clear the not included list
        Me.chkListNotIncluded.Items.Clear()

        'Put back in the not included items
        For Each item In g_unit_includes
            ' Put item into the obverse list
            chkListNotIncluded.Items.Add(item, Not m_unit Is Nothing AndAlso m_unit.CheckNotIncluded(item.id))
        Next

    End Sub

    ''' <summary>
    ''' Copies the unit into the controls under m_setting_data. The check marks are applied only to
    ''' items already in both lists, so IncludesChanged must have filled them first.
    ''' </summary>
    Private Sub SetData()
        ' In effect, put this class in "read only" mode.
        ' Setting control data shouldn't alter the data it is taken from.
        ' ( The collect data routine will lok to see if this atr is set.)
        m_setting_data = True


        txtAvailabilty.Text = m_unit.availability
        txtContactInformation.Text = m_unit.contact_info
        txtDetails.Text = m_unit.description
        txtPrice.Text = m_unit.price
        txtTitle.Text = m_unit.name
        chkAvailable.Checked = m_unit.active

        'Clear then rebuild the list of images
        Dim id As Integer
        ' Clearing the list also drops the selection, so the picture and m_image are reset too.
        ' Otherwise Delete could act on an image from the previous unit.
        lvImages.Clear()
        picImage.Image = Nothing
        m_image = Nothing

        For Each id In m_unit.images
            Dim image As CImageCollection.CImage

            ' Every id in the unit's image list must exist in g_images for its list entry to be
            ' built.
            image = g_images.GetFromID(id)
            lvImages.Items.Add(image.GetImageObject)
        Next

        'Make sure the appropriate checks are set in our list box
        'First, go from top to bottom of the listbox, checking
        'each item to see if it is included
        Dim i As Integer
        Dim inc As CUnitIncludesCollection.CUnitInclude

        If chkIncluded.Items.Count > 0 Then
            For i = 0 To Me.chkIncluded.Items.Count - 1
                'Assign the panels that are included to an object
                inc = Me.chkIncluded.Items.Item(i)
                'Now see if the unit includes this feature?
                If m_unit.CheckIncluded(inc.id) Then
                    chkIncluded.SetItemChecked(i, True)
                Else
                    chkIncluded.SetItemChecked(i, False)
                End If
            Next
        End If

        If chkListNotIncluded.Items.Count > 0 Then
            For i = 0 To chkListNotIncluded.Items.Count - 1
                inc = Me.chkListNotIncluded.Items.Item(i)
                'Now see if the unit includes this feature?
                If m_unit.CheckNotIncluded(inc.id) Then
                    chkListNotIncluded.SetItemChecked(i, True)
                Else
                    chkListNotIncluded.SetItemChecked(i, False)
                End If

            Next
        End If

        'OK. We're back in "regular" mode
        m_setting_data = False

    End Sub

    ''' <summary>
    ''' Writes every field from the controls back to the unit on any change. It does nothing while
    ''' SetData is running or when there is no unit.
    ''' </summary>
    Private Sub CollectData()
        Dim inc As CUnitIncludesCollection.CUnitInclude


        'If control data is being set (not by the user)
        'then don't change any unit data
        If m_setting_data Then Exit Sub

        'No unit, no data to set
        If m_unit Is Nothing Then Exit Sub

        m_unit.availability = txtAvailabilty.Text
        m_unit.contact_info = txtContactInformation.Text
        m_unit.description = txtDetails.Text
        m_unit.price = txtPrice.Text
        m_unit.name = txtTitle.Text
        m_unit.active = chkAvailable.Checked

        ' New collections are built on every call, so an unchecked feature drops out of the unit
        ' instead of lingering.
        Dim col As New Collection
        Dim col2 As New Collection
        'Collect the includes
        For Each inc In chkIncluded.CheckedItems
            col.Add(inc.id)
        Next
        m_unit.included_features = col

        'Next, collect the not included boxes which are checked
        For Each inc In chkListNotIncluded.CheckedItems
            col2.Add(inc.id)
        Next
        m_unit.not_included_features = col2
    End Sub


    ''' <summary>
    ''' Only the title and the active flag also call Updated. The other fields just store their
    ''' values.
    ''' </summary>
    Private Sub txtTitle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle.TextChanged
        If m_unit Is Nothing Then Exit Sub
        CollectData()
        m_unit.Updated()
    End Sub


    Private Sub txtAvailabilty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAvailabilty.TextChanged
        CollectData()
    End Sub

    Private Sub txtPrice_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrice.TextChanged
        CollectData()
    End Sub

    Private Sub txtDetails_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDetails.TextChanged
        CollectData()
    End Sub

    Private Sub txtContactInformation_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContactInformation.TextChanged
        CollectData()
    End Sub

    Private Sub chkAvailable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAvailable.CheckedChanged
        ' CollectData guards against a missing unit itself, but the Updated call below does not,
        ' so the check must stay here.
        If m_unit Is Nothing Then Exit Sub
        CollectData()
        m_unit.Updated()
    End Sub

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
        If Not m_setting_data Then BeginInvoke(New MethodInvoker(AddressOf CollectData))
    End Sub

    Private Sub imgSpellCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgSpellCheck.Click

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If m_image Is Nothing Then Exit Sub
        ' Remove the picture from the screen
        picImage.Image = Nothing


        'First remove it from the unit images
        m_unit.RemoveImage(m_image)

        'Now, redraw the current screen
        Call Me.SetData()

    End Sub
End Class
