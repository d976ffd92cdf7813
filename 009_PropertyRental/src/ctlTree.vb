' Shows locations, their properties and each property's units as a three-level tree built from the
' global collections, and lets the user select, add and delete items. On load the control
' subscribes to each collection's changed event, so any change rebuilds the whole tree in
' SomethingChanged. The rebuild re-expands nodes recorded in m_expanded_status and reselects
' m_last_selected_id. Selecting a node records the location, property and unit ids along its path,
' and the add and delete buttons act on those ids. The m_updating flag keeps rebuilds from nesting
' and keeps selections made during a rebuild from raising ItemSelected.
Imports System.IO
Imports System.Reflection

Public Class ctlTree

    ''' <summary>
    ''' Raised from a user selection when the node has a real type and a nonzero id, and with (NONE,
    ''' 0) just before a delete so listeners can drop the item they show.
    ''' </summary>
    Public Event ItemSelected(ByVal type As ITEM_TYPE, ByVal id As Integer)

    Dim m_property_id As Integer
    Dim m_location_id As Integer
    Dim m_unit_id As Integer
    ''' <summary>
    ''' Id of the node to reselect after each rebuild, and the target of picDelete.
    ''' </summary>
    Dim m_last_selected_id As Integer
    Dim m_updating As Boolean = False
    ''' <summary>
    ''' Maps a node id to True after it is expanded and False after it is collapsed; ids with no
    ''' entry read as Nothing, which compares unequal to True, so those nodes start collapsed.
    ''' </summary>
    Dim m_expanded_status As New Hashtable
    ''' <summary>
    ''' Type of the node last selected by the user; picDelete chooses which collection to remove
    ''' from by this value.
    ''' </summary>
    Private m_type As ITEM_TYPE

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub ctlTree_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' All three collections share one handler, so a change to any of them rebuilds the full
        ' tree rather than a single branch.
        AddHandler g_properties.changed, AddressOf SomethingChanged
        AddHandler g_units.changed, AddressOf SomethingChanged
        AddHandler g_locations.changed, AddressOf SomethingChanged

        SomethingChanged()
        SetHelp()

    End Sub

    Private Sub SetHelp()

        Dim s As String
        Dim myStream As Stream
        Dim myStreamReader As StreamReader
        Dim sAssemblyName As String

        Try
            Dim myAssembly As Assembly = Assembly.GetExecutingAssembly()
            sAssemblyName = myAssembly.GetName.Name
            ' If the resource is absent the stream is Nothing, s is never assigned, and the help
            ' box ends up empty; any other failure is swallowed and leaves the text unchanged.
            myStream = myAssembly.GetManifestResourceStream("PropertyRental.Tree.txt")
            If Not myStream Is Nothing Then
                myStreamReader = New StreamReader(myStream)
                s = myStreamReader.ReadToEnd()
                myStreamReader.Close()
            End If
            Me.txtHelp.Text = s
        Catch ex As Exception
        End Try


    End Sub

    Private Sub SomethingChanged()

        ' A changed event raised while the tree is being rebuilt returns here instead of starting
        ' a second rebuild.
        If m_updating Then Exit Sub
        m_updating = True

        Dim index As Integer
        ' One root slot per location; index fills them in the order the collection enumerates, so
        ' the array is full when the loop ends.
        Dim locations(g_locations.Count - 1) As NewTreeNode
        Dim l As CLocationCollection.CLocation
        For Each l In g_locations

            Dim p As Integer
            Dim apt As Integer
            Dim parentnode As NewTreeNode

            parentnode = New NewTreeNode
            With parentnode
                .Text = l.name
                .id = l.id
                .ImageIndex = 0
                If m_expanded_status(.id) = True Then
                    .Expand()
                End If
                .type = NewTreeNode.ITEM_TYPE.LOCATION
            End With

            ' l.properties and prop.units hold ids, not objects, so each one is resolved through
            ' its collection; ids with no match are skipped.
            For Each p In l.properties

                Dim childnode As NewTreeNode = New NewTreeNode

                ' A failure on one property drops only that property and its units from the tree;
                ' the other branches are still built.
                Try
                    Dim prop As CPropertyCollection.CProperty = g_properties.GetFromID(p)
                    If Not prop Is Nothing Then
                        With childnode
                            .Text = prop.name
                            .id = prop.id
                            If m_expanded_status(.id) = True Then
                                .Expand()
                            End If
                            .type = NewTreeNode.ITEM_TYPE.PROP
                            .ImageIndex = 1
                        End With
                        For Each apt In prop.units
                            Dim grandchildnode As NewTreeNode = New NewTreeNode

                            Dim Unit As CUnitCollection.CUnit = g_units.GetFromID(apt)
                            If Not Unit Is Nothing Then
                                With grandchildnode
                                    .Text = Unit.name
                                    .id = apt
                                    .ImageIndex = 2
                                    If m_expanded_status(.id) = True Then
                                        .Expand()
                                    End If
                                    .type = NewTreeNode.ITEM_TYPE.UNIT
                                    childnode.Nodes.Add(grandchildnode)
                                End With
                            End If
                        Next
                        parentnode.Nodes.Add(childnode)

                    End If

                Catch ex As Exception
                End Try

            Next

            ' Only root nodes go into the array; properties and units are already attached beneath
            ' them.
            locations(index) = parentnode
            index = index + 1
        Next

        ' The old nodes are swapped for the new set in one step, so the view never shows a
        ' half-built tree.
        tvView.SuspendLayout()
        tvView.Nodes.Clear()
        tvView.Nodes.AddRange(locations)
        tvView.ResumeLayout()
        ' m_updating is still True here, so the AfterSelect fired by this reselection exits early
        ' and ItemSelected is not raised for it.
        SetSelected(tvView, m_last_selected_id)
        m_updating = False

    End Sub

    Public Sub SetSelected(ByRef tvTree As System.Windows.Forms.TreeView, ByVal tree_id As Integer)

        ' Stored first so the next rebuild reselects this id even if it has no node yet.
        m_last_selected_id = tree_id

        Dim parentnode As NewTreeNode
        Dim e As IEnumerator = tvTree.Nodes.GetEnumerator
        Do While e.MoveNext = True
            parentnode = e.Current
            SetSelectedNodes(parentnode, tree_id)

        Loop
    End Sub

    Private Sub SetSelectedNodes(ByRef parent_node As NewTreeNode, ByVal selected_tree_id As Integer)

        ' Depth-first search: a matching node is selected and its children are not searched;
        ' otherwise every child is searched and tested. If several nodes share the id, the last
        ' one visited stays selected.
        Select Case parent_node.id
            Case selected_tree_id
                parent_node.EnsureVisible()
                parent_node.TreeView.SelectedNode = parent_node
            Case Else
                Dim childnode As NewTreeNode
                Dim e As IEnumerator = parent_node.Nodes.GetEnumerator
                Do While e.MoveNext = True
                    childnode = e.Current
                    SetSelectedNodes(childnode, selected_tree_id)
                    Select Case childnode.id
                        Case selected_tree_id
                            If Not childnode Is Nothing Then
                                childnode.EnsureVisible()
                                childnode.TreeView.SelectedNode = childnode
                            End If
                    End Select
                Loop
        End Select

    End Sub

    Private Sub tvView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvView.AfterSelect

        If m_updating Then Exit Sub

        Dim n As NewTreeNode = tvView.SelectedNode

        ' Programmatic selections during a rebuild never get here, because the m_updating check
        ' above exits first.
        If n.type <> ITEM_TYPE.NONE And n.id <> 0 Then
            RaiseEvent ItemSelected(n.type, n.id)
        End If

        ' Converts the node's type by its numeric value to the item type that picDelete tests.
        m_type = CType(n.type, ITEM_TYPE)
        m_last_selected_id = n.id
        Select Case n.type

            Case NewTreeNode.ITEM_TYPE.LOCATION
                m_location_id = n.id
                m_property_id = 0
                m_unit_id = 0

                picAddUnit.Enabled = False
                picAddProperty.Enabled = True

            Case NewTreeNode.ITEM_TYPE.PROP
                picAddUnit.Enabled = True
                m_unit_id = 0

                m_property_id = n.id
                ' A property's parent is always its location, because SomethingChanged adds
                ' properties only under location nodes.
                n = n.Parent
                m_location_id = n.id

            ' Climbs two levels: for a unit under property 12 in location 3, this sets m_unit_id
            ' to the unit id, m_property_id to 12 and m_location_id to 3.
            Case NewTreeNode.ITEM_TYPE.UNIT
                picAddUnit.Enabled = True
                m_unit_id = n.id
                n = n.Parent
                m_property_id = n.id
                n = n.Parent
                m_location_id = n.id

        End Select

    End Sub

    Private Sub tvView_AfterExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvView.AfterExpand
        Dim n As NewTreeNode = e.Node
        ' Keyed by id only, so the state survives each rebuild, which creates new node objects.
        m_expanded_status(n.id) = True
    End Sub

    Private Sub tvView_AfterCollapse(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvView.AfterCollapse
        Dim n As NewTreeNode = e.Node
        m_expanded_status(n.id) = False
    End Sub

    Private Sub picAddLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picAddLocation.Click

        Dim l As New CLocationCollection.CLocation
        l.name = "New Town/City"
        g_locations.Add(l)
        ' Selects the new item; this runs outside a rebuild, so AfterSelect updates the recorded
        ' ids and raises ItemSelected.
        SetSelected(tvView, l.id)

    End Sub

    Private Sub picAddProperty_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picAddProperty.Click

        ' Zero means no location is selected: none since the panel loaded, or it was deleted.
        If m_location_id = 0 Then
            MsgBox("You must first select a Location")
            Exit Sub
        End If

        Dim p As New CPropertyCollection.CProperty
        Dim l As CLocationCollection.CLocation = g_locations.GetFromID(m_location_id)

        p.name = "New Building"
        g_properties.Add(p)
        ' The property must exist in g_properties and be listed on its location; the tree only
        ' shows properties that are reachable through a location.
        l.AddProperty(p.id)
        SetSelected(tvView, p.id)

    End Sub

    Private Sub picAddUnit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picAddUnit.Click
        If m_property_id = 0 Then
            MsgBox("You must first select a property")
            Exit Sub
        End If

        ' With seats = 10 and 10 units already stored, the count check is true and no unit is
        ' added.
        If g_units.Count >= g_common.seats Then
            MsgBox("You cannot exceed the maximum number of Apartments that your service agreement allows(" & g_common.seats & ").")
            Exit Sub
        End If

        Dim u As New CUnitCollection.CUnit
        Dim p As CPropertyCollection.CProperty = g_properties.GetFromID(m_property_id)

        u.name = "New Apartment"
        g_units.Add(u)
        ' Links the unit to the selected property so that the next rebuild shows it under that
        ' property.
        p.AddUnit(u.id)
        SetSelected(tvView, u.id)

    End Sub

    Private Sub picDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picDelete.Click

        Dim result As MsgBoxResult = MsgBox("Do you want to delete this item?", MsgBoxStyle.YesNo)
        If result <> MsgBoxResult.Yes Then Exit Sub

        ' Sent before removal so that listeners release the item before it leaves its collection.
        RaiseEvent ItemSelected(ITEM_TYPE.NONE, 0)
        Select Case m_type

            Case ITEM_TYPE.NONE

            Case ITEM_TYPE.LOCATION
                g_locations.Remove(m_last_selected_id)
                m_location_id = 0

            Case ITEM_TYPE.PROP
                g_properties.Remove(m_last_selected_id)

                ' A property is removed from g_properties and from its location's id list, using
                ' the location recorded when the property was selected.
                Dim c As CLocationCollection.CLocation = g_locations.GetFromID(m_location_id)
                c.RemoveProperty(m_last_selected_id)
                m_property_id = 0

            Case ITEM_TYPE.UNIT
                g_units.Remove(m_last_selected_id)

                Dim p As CPropertyCollection.CProperty = g_properties.GetFromID(m_property_id)
                p.RemoveUnit(m_last_selected_id)

        End Select

        ' The tree is rebuilt here directly, not only through the changed events, so the deleted
        ' node disappears.
        SomethingChanged()

    End Sub

    ''' <summary>
    ''' Tree node that carries the item's id and type, so selection, expansion state and deletion
    ''' can map a node back to its collection entry.
    ''' </summary>
    Public Class NewTreeNode
        Inherits TreeNode

        ''' <summary>
        ''' Values start at 1, so a node whose type was never set holds 0, which matches none of
        ''' these members.
        ''' </summary>
        Public Enum ITEM_TYPE
            LOCATION = 1
            PROP = 2
            UNIT = 3
        End Enum

        Dim m_id As Integer
        Public Property id() As Integer
            Get
                Return m_id
            End Get
            Set(ByVal Value As Integer)
                m_id = Value
            End Set
        End Property
        Private m_type As ITEM_TYPE
        Public Property type() As ITEM_TYPE
            Get
                Return m_type
            End Get
            Set(ByVal Value As ITEM_TYPE)
                m_type = Value
            End Set
        End Property

    End Class
End Class
