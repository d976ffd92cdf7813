''' <summary>
''' Lets the user add and remove entries in the shared g_property_includes collection. The list box
''' is only rebuilt by IncludesChanged, which runs once on load and again on each changed event from
''' the collection.
''' </summary>
Public Class frmPropertyIncludes

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        g_property_includes.AddInclude(txtName.Text)
    End Sub

    Private Sub frmPropertyIncludes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The handler is removed on close, so the shared collection stops calling into a closed
        ' form.
        AddHandler g_property_includes.changed, AddressOf IncludesChanged
        IncludesChanged()
    End Sub

    Private Sub frmPropertyIncludes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        RemoveHandler g_property_includes.changed, AddressOf IncludesChanged
    End Sub

    Private Sub IncludesChanged()
        ' The list is cleared and rebuilt in collection order. Each entry is added as an object,
        ' so SelectedItem later returns the include itself.
        lbIncludes.Items.Clear()
        For Each item As CPropertyIncludesCollection.CPropertyInclude In g_property_includes
            lbIncludes.Items.Add(item)
        Next
    End Sub

    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Dim incl As CPropertyIncludesCollection.CPropertyInclude

        ' When nothing is selected, SelectedItem is Nothing and the removal is skipped.
        incl = lbIncludes.SelectedItem
        If Not incl Is Nothing Then
            g_property_includes.Remove(incl.id)
            ' Remove raises no changed event, so it is raised here for every list and the unsaved flag.
            g_property_includes.Updated()
        End If
    End Sub
End Class
