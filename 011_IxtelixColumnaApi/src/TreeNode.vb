' Keeps one node of a tree that shows assets, groups, locations and organizational units, and
' keeps it in step with the matching record held by the client's manager. The Nodes getter fills
' child nodes lazily. While a node is collapsed it holds only a placeholder entry; expanding it or
' calling LoadNodes brings in the real children through TreeNodeHelper. Each property setter
' raises change events through OnPropertyChanged, which also passes derived changes along: order
' fields to SortNr, SortNr and DisplayName to SortValue. A change to IsExpanded writes the node
' back through SaveNode, and CancelNode puts the stored values back or drops an unsaved record.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Public Class TreeNode 
    Implements ITreeNode, INotifyPropertyChanged
    ''' <summary>
    ''' Set by the constructor and replaced only through SetParentNode; NodeType is not recomputed
    ''' when it changes.
    ''' </summary>
    Private _parentNode As ITreeNode
    Private _displayName As String
    Private _picIndex As Integer
    Private _isExpanded As Boolean
    Private _order1 As Integer
    Private _order2 As Integer
    Private _order3 As Integer
    ''' <summary>
    ''' Child count as supplied by the caller; the Nodes getter uses zero here to skip the
    ''' placeholder for a collapsed node.
    ''' </summary>
    Private _childernCount As Integer
    Private _parentGroupKey As String
    Private _parentPlaceKey As String
    Private _parentOrgUnitKey As String
    Private _groupKey As String
    Private _subGroupKey As String
    Private _placeKey As String
    Private _subPlaceKey As String
    Private _orgUnitKey As String
    Private _subOrgUnitKey As String
    Private _inventoryNumber As String
    ''' <summary>
    ''' The same collection instance is cleared and refilled in place, so anything bound to Nodes
    ''' keeps a valid reference across reloads.
    ''' </summary>
    Private ReadOnly _nodes As ObservableCollection(Of ITreeNode) = New ObservableCollection(Of ITreeNode)
    ''' <summary>
    ''' True once the Nodes getter has filled _nodes; clearing it makes the next read rebuild the
    ''' list.
    ''' </summary>
    Private nodesLoaded As Boolean
    ''' <summary>
    ''' True while _nodes holds only TreeNodeHelper.DummyNode, so expanding the node knows it must
    ''' load real children.
    ''' </summary>
    Private isDummyNodeLoaded As Boolean
    ''' <summary>
    ''' Starts True and is turned off for good by the first LoadNodes call that passes its check,
    ''' after which the getter always loads real children.
    ''' </summary>
    Private canLoadDummyNode As Boolean = True
    ''' <summary>
    ''' Set only by the parameterless constructor; such a node never loads children.
    ''' </summary>
    Private ReadOnly IsDummy As Boolean
    Private _Client As Client

    ''' <summary>
    ''' Builds a placeholder node with no client, key or parent; TvType -1 matches no AssetType
    ''' case, so SortNr gives -1 and SaveNode gives False.
    ''' </summary>
    Public Sub New()
        IsDummy = True
        _TvType = -1
    End Sub

    ''' <summary>
    ''' Full constructor; client, parent and key must not be Nothing, while the other strings may
    ''' be.
    ''' </summary>
    Public Sub New(client As Client, key As String, id As Integer, tvType As Integer, parent As ITreeNode, displayName As String, picIndex As Integer, isExpanded As Boolean, order1 As Integer, order2 As Integer, order3 As Integer, childernCount As Integer, parentGroupKey As String, parentPlaceKey As String, parentOrgUnitKey As String, inventoryNumber As String, attachmentsCount As Integer, groupKey As String, subGroupKey As String, placeKey As String, subPlaceKey As String, orgUnitKey As String, subOrgUnitKey As String)
        If client Is Nothing Then Throw New ArgumentNullException(NameOf(client))
        If parent Is Nothing Then Throw New ArgumentNullException(NameOf(parent))
        If key Is Nothing Then Throw New ArgumentNullException(NameOf(key))

        _Client = client
        Me.Key = key
        _Id = id
        _TvType = tvType
        _parentNode = parent
        _displayName = displayName
        _picIndex = picIndex
        _isExpanded = isExpanded
        _order1 = order1
        _order2 = order2
        _order3 = order3
        _childernCount = childernCount
        _parentGroupKey = parentGroupKey
        _parentPlaceKey = parentPlaceKey
        _parentOrgUnitKey = parentOrgUnitKey
        _AttachmentsCount = attachmentsCount
        _groupKey = groupKey
        _subGroupKey = subGroupKey
        _placeKey = placeKey
        _subPlaceKey = subPlaceKey
        _orgUnitKey = orgUnitKey
        _subOrgUnitKey = subOrgUnitKey
        _inventoryNumber = inventoryNumber
        ' DefineNodeType reads _TvType and _parentNode, and InitPicIndex reads NodeType, so both
        ' must run after the assignments above.
        _NodeType = DefineNodeType()
        InitPicIndex()
    End Sub

    ''' <summary>
    ''' Adds two flags from counts: deprctPlansCount 0 gives HasDepreciationPlan False and 3 gives
    ''' True; a negative count also gives False.
    ''' </summary>
    Public Sub New(client As Client, key As String, id As Integer, tvType As Integer, parent As ITreeNode, displayName As String, picIndex As Integer, isExpanded As Boolean, order1 As Integer, order2 As Integer, order3 As Integer, childernCount As Integer, parentGroupKey As String, parentPlaceKey As String, parentOrgUnitKey As String, deprctPlansCount As Integer, inventoryFieldsCount As Integer)
        Me.New(client, key, id, tvType, parent, displayName, picIndex, isExpanded, order1, order2, order3, childernCount, parentGroupKey, parentPlaceKey, parentOrgUnitKey)
        _HasDepreciationPlan = deprctPlansCount > 0
        _HasInventoryField = inventoryFieldsCount > 0
    End Sub

    Public Sub New(client As Client, key As String, id As Integer, tvType As Integer, parent As ITreeNode, displayName As String, picIndex As Integer, isExpanded As Boolean, order1 As Integer, order2 As Integer, order3 As Integer, childernCount As Integer, parentGroupKey As String, parentPlaceKey As String, parentOrgUnitKey As String)
        ' Leaves the inventory number and all six own keys as Nothing and AttachmentsCount as 0.
        Me.New(client, key, id, tvType, parent, displayName, picIndex, isExpanded, order1, order2, order3, childernCount, parentGroupKey, parentPlaceKey, parentOrgUnitKey, Nothing, 0, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
    End Sub

    Private ReadOnly Property Client As Client
        Get
            Return _Client
        End Get
    End Property

    Property Key As String Implements ITreeNode.Key
    ReadOnly Property Id As Integer Implements ITreeNode.Id
    ReadOnly Property TvType As Integer Implements ITreeNode.TvType
    ReadOnly Property NodeType As NodeType Implements ITreeNode.NodeType
    ReadOnly Property ParentNode As ITreeNode Implements ITreeNode.ParentNode
        Get
            Return _parentNode
        End Get
    End Property
    Property DisplayName As String Implements ITreeNode.DisplayName
        Get
            Return _displayName
        End Get
        Set
            ' The shared String.Equals compares ordinally and accepts Nothing on either side, so
            ' writing Nothing over Nothing raises no event.
            If Not String.Equals(_displayName, Value) Then
                _displayName = Value
                OnPropertyChanged("DisplayName")
            End If
        End Set
    End Property
    Property PicIndex As Integer Implements ITreeNode.PicIndex
        Get
            Return _picIndex
        End Get
        Set
            If _picIndex <> Value Then
                _picIndex = Value
                OnPropertyChanged("PicIndex")
            End If
        End Set
    End Property
    Property IsExpanded As Boolean Implements ITreeNode.IsExpanded
        Get
            Return _isExpanded
        End Get
        Set
            If _isExpanded <> Value Then
                _isExpanded = Value
                OnPropertyChanged("IsExpanded")
            End If
        End Set
    End Property

    Public Property GrpOrder1 As Integer Implements ITreeNode.GrpOrder1
        Get
            Return _order1
        End Get
        Set
            If _order1 <> Value Then
                _order1 = Value
                ' The event carries "Order1" rather than the property name; OnPropertyChanged
                ' relies on that name to pass the change on to SortNr.
                OnPropertyChanged("Order1")
            End If
        End Set
    End Property

    Public Property LocOrder2 As Integer Implements ITreeNode.LocOrder2
        Get
            Return _order2
        End Get
        Set
            If _order2 <> Value Then
                _order2 = Value
                OnPropertyChanged("Order2")
            End If
        End Set
    End Property

    Public Property OrgOrder3 As Integer Implements ITreeNode.OrgOrder3
        Get
            Return _order3
        End Get
        Set
            If _order3 <> Value Then
                _order3 = Value
                OnPropertyChanged("Order3")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Picks the order field that matches the node's kind. Groups, places and org units always use
    ''' their own field. Assets use the field of the client's current tree type, so an asset in a
    ''' Location tree reads LocOrder2.
    ''' </summary>
    Property SortNr As Integer Implements ITreeNode.SortNr
        Get
            Select Case TvType
                Case AssetType.Group
                    Return GrpOrder1
                Case AssetType.Place
                    Return LocOrder2
                Case AssetType.OrgUnit
                    Return OrgOrder3
                Case AssetType.Asset
                    Select Case Client.TreeType
                        Case TreeType.Group
                            Return GrpOrder1
                        Case TreeType.Location
                            Return LocOrder2
                        Case TreeType.OrgUnit
                            Return OrgOrder3
                    End Select
            End Select
            ' Reached for an unknown TvType, or for an asset when the client's tree type is none
            ' of the three listed.
            Return -1
        End Get
        Set
            ' Follows the getter's mapping; values for unmatched kinds are dropped without an
            ' error.
            Select Case TvType
                Case AssetType.Group
                    GrpOrder1 = Value
                Case AssetType.Place
                    LocOrder2 = Value
                Case AssetType.OrgUnit
                    OrgOrder3 = Value
                Case AssetType.Asset
                    Select Case Client.TreeType
                        Case TreeType.Group
                            GrpOrder1 = Value
                        Case TreeType.Location
                            LocOrder2 = Value
                        Case TreeType.OrgUnit
                            OrgOrder3 = Value
                    End Select
            End Select
        End Set
    End Property
    Property ChildernCount As Integer Implements ITreeNode.ChildernCount
        Get
            Return _childernCount
        End Get
        Set
            If _childernCount <> Value Then
                _childernCount = Value
                OnPropertyChanged("ChildernCount")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Builds the child list lazily on the first read after construction, ResetNodes or a node
    ''' expansion.
    ''' </summary>
    ReadOnly Property Nodes As ObservableCollection(Of ITreeNode) Implements ITreeNode.Nodes
        Get
            If IsDummy Then Return _nodes
            If Not nodesLoaded Then
                _nodes.Clear()
                ' Set before loading starts, so a read of Nodes during TreeNodeHelper.LoadNodes
                ' returns the list being filled instead of clearing it again.
                nodesLoaded = True
                If Not IsExpanded AndAlso canLoadDummyNode Then
                    ' A collapsed node with no children stays empty and needs no placeholder.
                    If ChildernCount = 0 Then Return _nodes
                    ' A collapsed node with children gets one shared placeholder; the real
                    ' children are loaded later when IsExpanded turns True.
                    _nodes.Add(TreeNodeHelper.DummyNode)
                    isDummyNodeLoaded = True
                Else
                    ' Reached when the node is expanded or LoadNodes has turned off placeholders.
                    TreeNodeHelper.LoadNodes(_nodes, Client, Me)
                End If
            End If
            Return _nodes
        End Get
    End Property
    ''' <summary>
    ''' The key the tree sorts siblings by, chosen by the manager's TreeSort setting. The type
    ''' varies: text for alphabetical sorting, the SortNr integer for manual sorting, and for status
    ''' or inventory sorting only assets use their own value while containers fall back to
    ''' DisplayName.
    ''' </summary>
    ReadOnly Property SortValue As Object Implements ITreeNode.SortValue
        Get
            Select Case Client.Manager.TreeSort
                Case TreeSortValue.Alphabetical
                    Return DisplayName
                Case TreeSortValue.Manually
                    Return SortNr
                Case TreeSortValue.AssetStatus
                    If Me.TvType = AssetType.Asset Then
                        Return Utilities.ConvertAssetStatus(PicIndex)
                    End If
                    Return DisplayName
                Case TreeSortValue.InventoryNr
                    If Me.TvType = AssetType.Asset Then
                        Return Me.InventoryNumber
                    End If
                    Return DisplayName
            End Select
            ' Returned for a TreeSort value none of the cases handle.
            Return Nothing
        End Get
    End Property
    ReadOnly Property HasDepreciationPlan As Boolean Implements ITreeNode.HasDepreciationPlan
    ReadOnly Property HasInventoryField As Boolean Implements ITreeNode.HasInventoryField

    Property InventoryNumber As String Implements ITreeNode.InventoryNumber
        Get
            Return _inventoryNumber
        End Get
        Set
            If Not String.Equals(_inventoryNumber, Value) Then
                _inventoryNumber = Value
                OnPropertyChanged("InventoryNumber")
            End If
        End Set
    End Property
    ReadOnly Property AttachmentsCount As Integer Implements ITreeNode.AttachmentsCount

    Public Property ParentGroupKey As String Implements ITreeNode.ParentGroupKey
        Get
            Return _parentGroupKey
        End Get
        Set
            If Not String.Equals(_parentGroupKey, Value) Then
                _parentGroupKey = Value
                OnPropertyChanged("ParentGroupKey")
            End If
        End Set
    End Property

    Public Property ParentPlaceKey As String Implements ITreeNode.ParentPlaceKey
        Get
            Return _parentPlaceKey
        End Get
        Set
            If Not String.Equals(_parentPlaceKey, Value) Then
                _parentPlaceKey = Value
                OnPropertyChanged("ParentPlaceKey")
            End If
        End Set
    End Property

    Public Property ParentOrgUnitKey As String Implements ITreeNode.ParentOrgUnitKey
        Get
            Return _parentOrgUnitKey
        End Get
        Set
            If Not String.Equals(_parentOrgUnitKey, Value) Then
                _parentOrgUnitKey = Value
                OnPropertyChanged("ParentOrgUnitKey")
            End If
        End Set
    End Property

    Public Property GroupKey As String Implements ITreeNode.GroupKey
        Get
            Return _groupKey
        End Get
        Set
            If Not String.Equals(_groupKey, Value) Then
                _groupKey = Value
                OnPropertyChanged("GroupKey")
            End If
        End Set
    End Property

    Public Property SubGroupKey As String Implements ITreeNode.SubGroupKey
        Get
            Return _subGroupKey
        End Get
        Set
            If Not String.Equals(_subGroupKey, Value) Then
                _subGroupKey = Value
                OnPropertyChanged("SubGroupKey")
            End If
        End Set
    End Property

    Public Property PlaceKey As String Implements ITreeNode.PlaceKey
        Get
            Return _placeKey
        End Get
        Set
            If Not String.Equals(_placeKey, Value) Then
                _placeKey = Value
                OnPropertyChanged("PlaceKey")
            End If
        End Set
    End Property

    Public Property SubPlaceKey As String Implements ITreeNode.SubPlaceKey
        Get
            Return _subPlaceKey
        End Get
        Set
            If Not String.Equals(_subPlaceKey, Value) Then
                _subPlaceKey = Value
                OnPropertyChanged("SubPlaceKey")
            End If
        End Set
    End Property

    Public Property OrgUnitKey As String Implements ITreeNode.OrgUnitKey
        Get
            Return _orgUnitKey
        End Get
        Set
            If Not String.Equals(_orgUnitKey, Value) Then
                _orgUnitKey = Value
                OnPropertyChanged("OrgUnitKey")
            End If
        End Set
    End Property

    Public Property SubOrgUnitKey As String Implements ITreeNode.SubOrgUnitKey
        Get
            Return _subOrgUnitKey
        End Get
        Set
            If Not String.Equals(_subOrgUnitKey, Value) Then
                _subOrgUnitKey = Value
                OnPropertyChanged("SubOrgUnitKey")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lets controls that call ToString show the node's display name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return DisplayName
    End Function

    ''' <summary>
    ''' Turns off placeholders for this node, rebuilds its children and recurses through each child.
    ''' The result is a fully loaded subtree. After the first call, a call without forceReload does
    ''' nothing unless the node was reset.
    ''' </summary>
    Public Sub LoadNodes(forceReload As Boolean) Implements ITreeNode.LoadNodes
        If forceReload OrElse canLoadDummyNode OrElse Not nodesLoaded Then
            isDummyNodeLoaded = False
            canLoadDummyNode = False
            nodesLoaded = False
            ' Clears the loaded state before Nodes is read below, so the getter reloads. Raising
            ' "Nodes" also runs the tree-type step in OnPropertyChanged.
            OnPropertyChanged("Nodes")
            ' Reading Nodes here does the actual load; because canLoadDummyNode is now False, the
            ' getter takes the TreeNodeHelper path even for a collapsed node.
            For Each n In Nodes
                n.LoadNodes(forceReload)
            Next
        End If
    End Sub

    ''' <summary>
    ''' A null parent is rejected because DefineNodeType, CancelNode and others read ParentNode.
    ''' </summary>
    Public Sub SetParentNode(node As ITreeNode) Implements ITreeNode.SetParentNode
        If node Is Nothing Then Throw New ArgumentNullException(NameOf(node))
        _parentNode = node
    End Sub

    ''' <summary>
    ''' Derives the node's role from its own kind and its parent's role. A Group whose parent is a
    ''' Client node becomes Group; under another group it becomes SubGroup. An Asset under a
    ''' non-asset parent is Asset, under an asset it is SubAsset.
    ''' </summary>
    Private Function DefineNodeType() As NodeType
        If ParentNode Is Nothing Then Return NodeType.Asset
        Select Case TvType
            Case AssetType.Asset : Return If(ParentNode.NodeType <> NodeType.Asset, NodeType.Asset, NodeType.SubAsset)
            Case AssetType.Group : Return If(ParentNode.NodeType = NodeType.Client, NodeType.Group, NodeType.SubGroup)
            Case AssetType.Place : Return If(ParentNode.NodeType = NodeType.Client, NodeType.Location, NodeType.SubLocation)
            Case AssetType.OrgUnit : Return If(ParentNode.NodeType = NodeType.Client, NodeType.OrgUnit, NodeType.SubOrgUnit)
        End Select
        Return NodeType.Asset
    End Function

    ''' <summary>
    ''' Forces the next read of Nodes to rebuild the list. A collapsed node whose placeholders are
    ''' still allowed gets the placeholder again.
    ''' </summary>
    Public Sub ResetNodes() Implements ITreeNode.ResetNodes
        nodesLoaded = False
        OnPropertyChanged("Nodes")
    End Sub

    ''' <summary>
    ''' Writes the node's current values back to the record with the same key in the manager's list
    ''' for its kind. It returns the record's Save result, or False when no record matches or the
    ''' kind is unknown.
    ''' </summary>
    Public Function SaveNode() As Boolean Implements ITreeNode.SaveNode
        Select Case Me.TvType
            Case AssetType.Asset
                ' String.Equals here is ordinal; only the first record with a matching key is
                ' used.
                Dim asset = Client.Manager.Assets.Where(Function(itm) String.Equals(itm.Key, Me.Key)).FirstOrDefault
                If Not asset Is Nothing Then
                    asset.Name = Me.DisplayName
                    asset.IconIndex = Me.PicIndex
                    asset.Expanded = Me.IsExpanded
                    asset.Order1 = Me.GrpOrder1
                    asset.Order2 = Me.LocOrder2
                    asset.Order3 = Me.OrgOrder3
                    asset.InventoryNumber = Me.InventoryNumber
                    ' Only assets carry the inventory number back; the other kinds send name,
                    ' icon, expansion and the three order fields.
                    Return asset.Save(False)
                End If
            Case AssetType.Group
                Dim group = Client.Manager.Groups.Where(Function(itm) String.Equals(itm.Key, Me.Key)).FirstOrDefault
                If Not group Is Nothing Then
                    group.Name = Me.DisplayName
                    group.IconIndex = Me.PicIndex
                    group.Expanded = Me.IsExpanded
                    group.Order1 = Me.GrpOrder1
                    group.Order2 = Me.LocOrder2
                    group.Order3 = Me.OrgOrder3
                    If group.Save(False) Then
                        ' The node takes the group's key after a successful save, so later lookups
                        ' by Key find the same record.
                        Me.Key = group.Key
                        Return True
                    Else
                        Return False
                    End If
                End If
            Case AssetType.Place
                Dim place = Client.Manager.Locations.Where(Function(itm) String.Equals(itm.Key, Me.Key)).FirstOrDefault
                If Not place Is Nothing Then
                    place.Name = Me.DisplayName
                    place.IconIndex = Me.PicIndex
                    place.Expanded = Me.IsExpanded
                    place.Order1 = Me.GrpOrder1
                    place.Order2 = Me.LocOrder2
                    place.Order3 = Me.OrgOrder3
                    Return place.Save(False)
                End If
            Case AssetType.OrgUnit
                Dim orgUnit = Client.Manager.OrganizationalUnits.Where(Function(itm) String.Equals(itm.Key, Me.Key)).FirstOrDefault
                If Not orgUnit Is Nothing Then
                    orgUnit.Name = Me.DisplayName
                    orgUnit.IconIndex = Me.PicIndex
                    orgUnit.Expanded = Me.IsExpanded
                    orgUnit.Order1 = Me.GrpOrder1
                    orgUnit.Order2 = Me.LocOrder2
                    orgUnit.Order3 = Me.OrgOrder3
                    Return orgUnit.Save(False)
                End If
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Undoes edits to the node. If the matching record is new, the record is cancelled and the
    ''' node is taken out of its parent's children. Otherwise the node's fields are set back from
    ''' the record. If no record matches, nothing changes.
    ''' </summary>
    Public Sub CancelNode() Implements ITreeNode.CancelNode
        Dim asset As Asset
        Dim group As Group
        Dim place As Location
        Dim orgUnit As OrganizationalUnit
        Select Case Me.TvType
            Case AssetType.Asset
                asset = Client.Manager.Assets.Where(Function(itm) String.Equals(itm.Key, Me.Key)).FirstOrDefault
                If asset IsNot Nothing AndAlso asset.IsNew Then
                    asset.Cancel()
                    ' Reading ParentNode.Nodes may itself load the parent's children if they were
                    ' not loaded yet.
                    ParentNode.Nodes.Remove(Me)
                Else
                    If Not asset Is Nothing Then
                        Me.DisplayName = asset.Name
                        Me.PicIndex = asset.IconIndex
                        Me.GrpOrder1 = asset.Order1
                        Me.LocOrder2 = asset.Order2
                        Me.OrgOrder3 = asset.Order3
                        Me.InventoryNumber = asset.InventoryNumber
                        ' Last: when this changes the value, OnPropertyChanged calls SaveNode, which
                        ' then saves the record with all fields restored.
                        Me.IsExpanded = asset.Expanded
                    End If
                End If
                Exit Sub

            Case AssetType.Group
                group = Client.Manager.Groups.Where(Function(itm) String.Equals(itm.Key, Me.Key)).FirstOrDefault
                If group IsNot Nothing AndAlso group.IsNew Then
                    group.Cancel()
                    ParentNode.Nodes.Remove(Me)
                Else
                    If Not group Is Nothing Then
                        Me.DisplayName = group.Name
                        Me.PicIndex = group.IconIndex
                        Me.GrpOrder1 = group.Order1
                        Me.LocOrder2 = group.Order2
                        Me.OrgOrder3 = group.Order3
                        Me.IsExpanded = group.Expanded
                    End If
                End If

            Case AssetType.Place
                place = Client.Manager.Locations.Where(Function(itm) String.Equals(itm.Key, Me.Key)).FirstOrDefault
                If place IsNot Nothing AndAlso place.IsNew Then
                    place.Cancel()
                    ParentNode.Nodes.Remove(Me)
                Else
                    If Not place Is Nothing Then
                        Me.DisplayName = place.Name
                        Me.PicIndex = place.IconIndex
                        Me.GrpOrder1 = place.Order1
                        Me.LocOrder2 = place.Order2
                        Me.OrgOrder3 = place.Order3
                        Me.IsExpanded = place.Expanded
                    End If
                End If
            Case AssetType.OrgUnit
                orgUnit = Client.Manager.OrganizationalUnits.Where(Function(itm) String.Equals(itm.Key, Me.Key)).FirstOrDefault
                If orgUnit IsNot Nothing AndAlso orgUnit.IsNew Then
                    orgUnit.Cancel()
                    ParentNode.Nodes.Remove(Me)
                Else
                    If Not orgUnit Is Nothing Then
                        Me.DisplayName = orgUnit.Name
                        Me.PicIndex = orgUnit.IconIndex
                        Me.GrpOrder1 = orgUnit.Order1
                        Me.LocOrder2 = orgUnit.Order2
                        Me.OrgOrder3 = orgUnit.Order3
                        Me.IsExpanded = orgUnit.Expanded
                    End If
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Asks the tree type for the node's kind for its GetMaxOrder value; assets and unknown kinds
    ''' use the client's current tree type.
    ''' </summary>
    Public Function GetMaxSortNr() As Integer Implements ITreeNode.GetMaxSortNr
        Select Case TvType
            Case AssetType.Group
                Return TreeType.Group.GetMaxOrder
            Case AssetType.Place
                Return TreeType.Location.GetMaxOrder
            Case AssetType.OrgUnit
                Return TreeType.OrgUnit.GetMaxOrder
        End Select
        Return Client.TreeType.GetMaxOrder
    End Function

    ''' <summary>
    ''' Gives a node with icon index 0 a default icon by role: assets 3, sub-assets 5, groups 11,
    ''' locations 13, org units 15; sub-roles share their parent role's number. DefineNodeType
    ''' returns only these eight roles.
    ''' </summary>
    Private Sub InitPicIndex()
        ' Writes _picIndex directly, so no change event is raised and the IsExpanded save path is
        ' not triggered; the save is done explicitly below.
        If Me._picIndex = 0 Then
            If Me.NodeType = NodeType.Asset Then
                _picIndex = 3
            End If
            If Me.NodeType = NodeType.SubAsset Then
                _picIndex = 5
            End If
            If Me.NodeType = NodeType.Group Then
                _picIndex = 11
            End If
            If Me.NodeType = NodeType.SubGroup Then
                _picIndex = 11
            End If
            If Me.NodeType = NodeType.Location Then
                _picIndex = 13
            End If
            If Me.NodeType = NodeType.SubLocation Then
                _picIndex = 13
            End If

            If Me.NodeType = NodeType.OrgUnit Then
                _picIndex = 15
            End If
            If Me.NodeType = NodeType.SubOrgUnit Then
                _picIndex = 15
            End If
            ' Saves the chosen default icon to the stored record. The constructor calls this
            ' after every field that SaveNode writes is set.
            Me.SaveNode()
        End If

    End Sub

    ''' <summary>
    ''' Handles follow-up work for a property change before raising its event. Follow-up changes are
    ''' raised first, so setting GrpOrder1 raises SortValue, then SortNr, then Order1.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        Select Case propertyName
            Case "IsExpanded"
                ' Only an expansion that finds the placeholder in place resets the list, so the
                ' next read of Nodes loads real children; collapsing keeps the loaded children.
                If IsExpanded AndAlso isDummyNodeLoaded Then
                    isDummyNodeLoaded = False
                    nodesLoaded = False
                    OnPropertyChanged("Nodes")
                End If
                ' Every change of IsExpanded, whether opening or closing, is saved to the stored
                ' record.
                SaveNode()
            Case "Order1", "Order2", "Order3"
                ' Raised for every order field, including ones the node's SortNr does not read.
                OnPropertyChanged("SortNr")
            Case "DisplayName", "SortNr"
                OnPropertyChanged("SortValue")
            ' In Location and OrgUnit trees, SrtNbrCorrector runs with the name for that tree type
            ' and the client each time the child list is reset; Group trees make no such call.
            Case "Nodes"
                Select Case Client.TreeType
                    Case TreeType.Location
                        SrtNbrCorrector("[astr_sort2]", Client)
                    Case TreeType.OrgUnit
                        SrtNbrCorrector("[astr_sort3]", Client)
                End Select
        End Select
        ' Raised for the original name only after the cascade above has finished.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' The treeType argument is not read; the result follows the SortNr rules, so an asset uses the
    ''' client's current tree type.
    ''' </summary>
    Public Function GetSortByType(treeType As TreeType) As Integer Implements ITreeNode.GetSortByType
        Return SortNr
    End Function

    ''' <summary>
    ''' Raised by OnPropertyChanged for direct changes and for the derived names SortNr, SortValue
    ''' and Nodes.
    ''' </summary>
    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
End Class
