' Drives a WPF asset tree: it holds the tree's root collection, the selected node, the active tree
' type and the edit state as notifying properties, plus cached commands for legend, search, filter
' and context-menu actions. Changes to TreeType and IsInEditMode go through OnPropertyChanged,
' which closes detail windows, rebuilds the tree or saves edits before PropertyChanged is raised.
' When noCallPB is True, add and open actions work directly on App's collections and tree nodes;
' otherwise they raise events for a host to handle. Afterwards the affected branch is reloaded and
' reselected through SelectReloadedNode, which also applies any sort number left pending in
' newPbAssetSortNr.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Forms.Integration
Imports Ixtelix.Columna.Api
Imports Ixtelix.Common.UI
Imports Ixtelix.Data
Imports Ixtelix.TextTranslation
Imports Ixtelix.TextTranslation.Component
Imports Ixtelix.Windows.Controls.Core
Imports Ixtelix.Windows.Tools

''' <summary>
''' PropertyChanging is raised only from the SelNode setter. Every property change passes through
''' OnPropertyChanged, so side effects tied to a property name run before any listener is notified.
''' </summary>
Public Class AssetTreeViewModel
    Implements INotifyPropertyChanged, INotifyPropertyChanging

    ''' <summary>
    ''' Every group node created by AddGroupNode shows this text until the user renames it in edit
    ''' mode.
    ''' </summary>
    Private Const NewGrpName As String = "Neue Gruppe" ' This text should not be translated, it gets stored in DB.

    ''' <summary>
    ''' Declared WithEvents so that _app_PropertyChanged receives the application's PropertyChanged
    ''' events; a change of ClientNumber rebuilds the tree for the newly selected client.
    ''' </summary>
    Private WithEvents _app As Application
    ''' <summary>
    ''' Created lazily by TreeItemsSource. ChangeTreeType sets it to Nothing so that the next read
    ''' builds a fresh root for the current tree type.
    ''' </summary>
    Private _treeItemsSource As ObservableCollection(Of ITreeNode)
    Private _selNode As ITreeNode
    ''' <summary>
    ''' Starts as Group, matching the Client.TreeType value the constructor assigns, so the property
    ''' and the client agree before the first change.
    ''' </summary>
    Private _treeType As TreeType = TreeType.Group
    ''' <summary>
    ''' The last asset, node-details and advanced-search windows opened. The references are kept
    ''' after the windows close, so later actions can still call Close or Focus on them.
    ''' </summary>
    Private AssetDetWin As Window
    Private NodeDetWin As Window
    Private AdvancedSearchWin As Window
    Private _showLegendPopUp As Boolean
    Private _isInEditMode As Boolean
    ''' <summary>
    ''' When True, adding and opening assets is done inside this view model against App.Assets and
    ''' the tree nodes. When False, the same actions raise events such as AssetClick,
    ''' MenuNewAssetClick and CloseDetWinClick for the host instead.
    ''' </summary>
    Public noCallPB As Boolean
    ''' <summary>
    ''' A value of -1 means no sort number is pending. The host branches of MenuAddAsset and
    ''' MenuAddSubAsset set it, and the next SelectReloadedNode passes it to
    ''' Client.NewCountForSortNbr and resets it to -1.
    ''' </summary>
    Private newPbAssetSortNr As Integer = -1

    Private _AssetDetViewModel As AssetDetailsViewModel
    Private _NodeDetViewModel As NodeDetailsViewModel
    Private _SearchAndFilterHelper As SearchAndFilterHelper

    Private _CancelSelNode As Boolean

#Region "Constructors"

    ''' <summary>
    ''' App.SelectedClient must already be set, because Client is dereferenced at once. The details
    ''' view models and the filter helper are created once here and reused for every window the
    ''' class opens later.
    ''' </summary>
    Public Sub New(app As Application)
        If app Is Nothing Then Throw New ArgumentNullException(NameOf(app))
        _app = app
        Client.TreeType = TreeType.Group
        _AssetDetViewModel = New AssetDetailsViewModel(app)
        _NodeDetViewModel = New NodeDetailsViewModel(app)
        _SearchAndFilterHelper = New SearchAndFilterHelper(app)
        ' Registers this same helper instance on the application, so filters set elsewhere and the
        ' searches run here share one state.
        Me.App.FilterHelper = SearchAndFilterHelper
        Client.CheckSortNr
    End Sub

#End Region ' Constructors


#Region "Properties"

    Public ReadOnly Property App As Application
        Get
            Return _app
        End Get
    End Property

    Private ReadOnly Property AssetDetViewModel As AssetDetailsViewModel
        Get
            Return _AssetDetViewModel
        End Get
    End Property

    Private ReadOnly Property NodeDetViewModel As NodeDetailsViewModel
        Get
            Return _NodeDetViewModel
        End Get
    End Property

    Public ReadOnly Property SearchAndFilterHelper As SearchAndFilterHelper
        Get
            Return _SearchAndFilterHelper
        End Get
    End Property

    ''' <summary>
    ''' Read through App on every access and never cached, so after App.SelectedClient changes every
    ''' member here works on the new client.
    ''' </summary>
    Public ReadOnly Property Client As Client
        Get
            Return App.SelectedClient
        End Get
    End Property

    Public ReadOnly Property TreeItemsSource As ObservableCollection(Of ITreeNode)
        Get
            ' The root collection always holds exactly one node, the current Client. It is rebuilt
            ' on the first read after ChangeTreeType has cleared the cached field.
            If _treeItemsSource Is Nothing Then _treeItemsSource = New ObservableCollection(Of ITreeNode) From {
                    Client
                }
            Return _treeItemsSource
        End Get
    End Property

    Public Property CancelSelNode As Boolean
        Get
            Return _CancelSelNode
        End Get
        Set
            _CancelSelNode = Value
        End Set
    End Property

    Public Property SelNode As ITreeNode
        Get
            Return _selNode
        End Get
        Set(value As ITreeNode)
            ' Assigning the node that is already selected raises nothing. FindNextAsset and
            ' similar methods therefore assign Nothing first when they need to force a
            ' notification.
            If Object.Equals(_selNode, value) Then Return
            OnPropertyChanging("SelNode")
            _selNode = value
            OnPropertyChanged("SelNode")
        End Set
    End Property

    Public Property TreeType As TreeType
        Get
            Return _treeType
        End Get
        Set(value As TreeType)
            ' OnPropertyChanged("TreeType") closes the detail windows and switches the client's
            ' tree before PropertyChanged is raised, so listeners see the new tree already in
            ' place.
            If Object.Equals(value, _treeType) Then Return
            _treeType = value
            OnPropertyChanged("TreeType")
        End Set
    End Property

    Public Property ShowLegendPopUp As Boolean
        Get
            Return _showLegendPopUp
        End Get
        Set
            If _showLegendPopUp = Value Then Return
            _showLegendPopUp = Value
            OnPropertyChanged("ShowLegendPopUp")
        End Set
    End Property

    Public Property IsInEditMode As Boolean
        Get
            Return _isInEditMode
        End Get
        Set
            ' Turning edit mode on closes the detail windows; turning it off runs ExitEditMode,
            ' which saves the selected node. Both happen inside OnPropertyChanged.
            If _isInEditMode = Value Then Return
            _isInEditMode = Value
            OnPropertyChanged("IsInEditMode")
        End Set
    End Property

#End Region ' Properties


    ''' <summary>
    ''' The steps run in order: the client's tree type is switched, the cached root is dropped,
    ''' TreeItemsSource is announced so bindings read a fresh root, and sort numbers are rechecked.
    ''' The host hears of the change only when noCallPB is False.
    ''' </summary>
    Private Sub ChangeTreeType(newTreeType As TreeType)
        UIHelper.SetWaitCursor
        Client.TreeType = newTreeType
        _treeItemsSource = Nothing
        OnPropertyChanged("TreeItemsSource")
        Client.CheckSortNr
        If Not noCallPB Then
            OnTreeTypeChanged(newTreeType)
        End If
        UIHelper.RemoveWaitCursor
    End Sub

    ''' <summary>
    ''' The action depends on the node type. For container nodes (client, groups, locations and org
    ''' units with their sub-levels), the host closes its own details window and the node details
    ''' window opens. For asset nodes, either the internal asset window opens or, in host mode,
    ''' AssetClick is raised. Other node types do nothing.
    ''' </summary>
    Public Sub OpenAssetDetails()
        If SelNode Is Nothing Then Return
        UIServices.SetBusyState()
        Select Case SelNode.NodeType
            Case NodeType.Group, NodeType.SubGroup, NodeType.Location, NodeType.SubLocation, NodeType.OrgUnit, NodeType.SubOrgUnit, NodeType.Client
                OnCloseDetWinClick()
                OpenNodeDetails(SelNode)
            Case NodeType.Asset, NodeType.SubAsset
                If noCallPB Then
                    ' FindByKey may return Nothing for a key without a record; the private
                    ' overload then returns without opening a window.
                    OpenAssetDetails(App.Assets.FindByKey(SelNode.Key))
                Else
                    ' Only the node window is closed here. The asset view itself is left to
                    ' whoever handles AssetClick.
                    If NodeDetWin IsNot Nothing Then NodeDetWin.Close()
                    OnAssetClick()
                End If
        End Select
    End Sub


    Public Sub OpenNodeDetails(node As ITreeNode)
        If node Is Nothing Then Return
        ' If the details view model already shows this node, nothing happens. The view model is
        ' shared by every node window, so its SelNode is set before the window opens and binds to
        ' it.
        If Not Object.Equals(NodeDetViewModel.SelNode, node) Then
            UIServices.SetBusyState()
            If AssetDetWin IsNot Nothing Then AssetDetWin.Close()
            OnBeforeOpenNodeDetails()
            NodeDetViewModel.SelNode = node
            NodeDetWin = Ixtelix.Common.UI.WindowManager.OpenWindow(Of NodeDetailsWindow)(NodeDetViewModel, False, "", Nothing, False)
            ' Topmost keeps the node details window above the tree while the user keeps selecting
            ' nodes.
            NodeDetWin.Topmost = True
            ' Lets the WPF window receive keyboard input when it is shown from a Windows Forms
            ' host, which this project references through ElementHost.
            ElementHost.EnableModelessKeyboardInterop(NodeDetWin)
        End If
    End Sub

    Private Sub OpenAssetDetails(selAsset As Asset)
        If selAsset Is Nothing Then Return
        UIServices.SetBusyState()
        If NodeDetWin IsNot Nothing Then NodeDetWin.Close()
        ' The asset is assigned to the shared view model before the window opens, so the new
        ' window binds to the selected asset.
        AssetDetViewModel.Asset = selAsset
        AssetDetWin = Ixtelix.Common.UI.WindowManager.OpenWindow(Of AssetDetailsWindow)(AssetDetViewModel, False, "", Nothing, False)
        ElementHost.EnableModelessKeyboardInterop(AssetDetWin)
    End Sub

    Friend Sub CloseDetailsWindow()
        If NodeDetWin IsNot Nothing Then NodeDetWin.Close()
        If AssetDetWin IsNot Nothing Then AssetDetWin.Close()
        ' In host mode the host is also told to close its own details view, because it may be
        ' showing an asset this class never opened.
        If Not noCallPB Then OnCloseDetWinClick()
    End Sub

    Public Sub SelectReloadedNode(parentNodeKey As String, nodeKey As String)
        ' Both keys are required; an empty or whitespace key returns before the wait cursor is
        ' set.
        If (String.IsNullOrWhiteSpace(parentNodeKey)) OrElse (String.IsNullOrWhiteSpace(nodeKey)) Then Return
        UIHelper.SetWaitCursor
        ' Applies a sort number left by a host-mode add. For example, a group with SortNr 200
        ' whose ChildernCount rose to 5 left 205, which is passed to NewCountForSortNbr(205, True)
        ' and then cleared to -1.
        If newPbAssetSortNr <> -1 Then
            Client.NewCountForSortNbr(newPbAssetSortNr, True)
            newPbAssetSortNr = -1
        End If
        ' The parent is found only along expanded branches. If it is collapsed or not found,
        ' nothing is reloaded and the selection stays unchanged.
        Dim parentNode As ITreeNode = SearchInExpandedTree(Client, parentNodeKey)
        If parentNode IsNot Nothing Then
            ' Reloads the parent's children from the data, so a new, copied or moved node exists
            ' in Nodes before the search for it below.
            parentNode.LoadNodes(True)
            SelNode = SearchInExpandedTree(parentNode, nodeKey)
        End If
        UIHelper.RemoveWaitCursor
    End Sub

    ''' <summary>
    ''' The tree's drop: the dragged node is moved onto the target (TreeNodeExtension.DropOnto) and
    ''' selected again. An asset that changed its place in the group tree is handed to the host to
    ''' check its inventory data and depreciation group. A drop that the tree does not allow is
    ''' reported, and the host is told that the drag ended without a move.
    ''' </summary>
    Public Sub DropNode(source As TreeNode, target As TreeNode)
        If source Is Nothing Then Return
        UIHelper.SetWaitCursor
        ' Read before the move so the parent key returned by DropOnto can be compared against it;
        ' the dragged node must have a parent node.
        Dim oldParentKey = source.ParentNode.Key
        Dim parentKey = source.DropOnto(target, Client)
        UIHelper.RemoveWaitCursor
        If parentKey Is Nothing Then
            MessageBox.Show(UIStrings.msgCannotDragDrop, UIStrings.txtAssetTree, MessageBoxButton.OK, MessageBoxImage.Information)
            OnCancelDragAndDrop()
            Return
        End If
        ' Only an asset dropped in the group tree under a different parent notifies the host, with
        ' the drop target's key. For example, moving an asset from group A to group B raises both
        ' events, while reordering it inside A only reselects it.
        If TreeType = TreeType.Group AndAlso source.TvType = TreeViewNodeType.Asset AndAlso parentKey <> oldParentKey Then
            OnCheckAndDeleteInv(source.Key, target.Key)
            OnUpdateDprctGrp(source.Key)
        End If
        SelectReloadedNode(parentKey, source.Key)
    End Sub

    ''' <summary>
    ''' Searches depth first in pre-order and returns the first node whose Key matches. A collapsed
    ''' node is itself compared but its children are not visited, and no children are loaded during
    ''' the search.
    ''' </summary>
    Private Function SearchInExpandedTree(node As ITreeNode, searchedNodeKey As String) As ITreeNode
        If node Is Nothing Then Return Nothing
        If (String.IsNullOrWhiteSpace(searchedNodeKey)) Then Return Nothing

        ' Object.Equals on two strings compares their text, so a node rebuilt by LoadNodes still
        ' matches by key even though it is a different object.
        If Object.Equals(searchedNodeKey, node.Key) Then
            Return node
        Else
            If Not node.IsExpanded Then Return Nothing
            For Each c As ITreeNode In node.Nodes
                Dim foundedNode As ITreeNode = SearchInExpandedTree(c, searchedNodeKey)
                If foundedNode IsNot Nothing Then
                    Return foundedNode
                End If
            Next
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Saves the node edited in edit mode and resets its children. The group filter list is
    ''' refreshed, because renamed or new groups appear there. Sort numbers are recounted with -1,
    ''' the same value newPbAssetSortNr uses when nothing is pending.
    ''' </summary>
    Private Sub ExitEditMode()
        UIHelper.SetWaitCursor
        SelNode?.SaveNode()
        SelNode?.ResetNodes()
        SearchAndFilterHelper.UpdateFilterItems(TreeType.Group)
        Client.NewCountForSortNbr(-1, True)
        UIHelper.RemoveWaitCursor
    End Sub

    ''' <summary>
    ''' Chooses the parent for a new group. From a Group, the user's Yes answer returns its parent,
    ''' so the new group becomes a sibling. No expands the group and returns it, so the new group is
    ''' placed inside it. Cancel returns Nothing. A SubGroup returns its parent without asking, and
    ''' other node types return Nothing.
    ''' </summary>
    Private Function GetParent(grpNode As ITreeNode) As ITreeNode
        If grpNode Is Nothing Then Return Nothing
        UIServices.SetBusyState()
        Select Case grpNode.NodeType
            Case NodeType.Group
                GetLabelsMessages.ProductNumber = 25
                GetLabelsMessages.FileNameSuffix = ""
                ' The dialog result is compared with Windows Forms DialogResult values; any other
                ' result falls through to the final Return Nothing.
                Select Case GetLabelsMessages.GetMsg(81)
                    Case System.Windows.Forms.DialogResult.Yes
                        Return grpNode.ParentNode
                    Case System.Windows.Forms.DialogResult.No
                        grpNode.IsExpanded = True
                        Return grpNode
                    Case System.Windows.Forms.DialogResult.Cancel
                        Return Nothing
                End Select
            Case NodeType.SubGroup
                Return grpNode.ParentNode
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Creates the group record, links it to the parent by key, counts it on the parent and derives
    ''' Order1 from the selected node. For example, with a Client selected (GrpOrder1 0,
    ''' ChildernCount 4) the count becomes 5 and Order1 becomes 5. When the parent is another node,
    ''' the selected node's count is read without being incremented.
    ''' </summary>
    Private Sub AddGroupNode(parentNode As ITreeNode)
        If parentNode Is Nothing Then Return
        Dim newGroup = App.Groups.AddNew
        newGroup.ParentGroupKey = parentNode.Key
        ' The count is raised before Order1 is computed, so when parentNode is SelNode the new
        ' group's order already includes itself.
        parentNode.ChildernCount += 1
        newGroup.Order1 = SelNode.GrpOrder1 + SelNode.ChildernCount
        Dim newNode As New TreeNode(Client,
                                    newGroup.Key,
                                    newGroup.Id,
                                    TreeViewNodeType.Group,
                                    parentNode,
                                    NewGrpName, 11,
                                    True,
                                    newGroup.Order1,
                                    0,
                                    0,
                                    0,
                                    newGroup.ParentGroupKey,
                                    String.Empty,
                                    String.Empty)
        ' IndexOf returns -1 when SelNode is not a child of parentNode, for example when the
        ' Client itself or the expanded group is the parent. Insert then uses index 0, so the new
        ' node becomes the first child; otherwise it is placed directly after the selected node.
        Dim ndxSelNode = parentNode.Nodes.IndexOf(SelNode)
        parentNode.Nodes.Insert(ndxSelNode + 1, newNode)
        SelNode = newNode
        ' Edit mode closes the detail windows so the new node's name can be typed; leaving edit
        ' mode later calls SaveNode on it through ExitEditMode.
        IsInEditMode = True
    End Sub

    ''' <summary>
    ''' Returns True when no filter is active, or after the user agrees to clear all three filter
    ''' kinds (TreeType.None). Returns False when the user cancels, and callers then stop without
    ''' changes.
    ''' </summary>
    Private Function FilterCheck() As Boolean
        If SearchAndFilterHelper.IsFilterActive Then
            Select Case MessageBox.Show(UIStrings.msgNeedFilterOff, UIStrings.txtAssetTree, MessageBoxButton.OKCancel, MessageBoxImage.Question)
                Case MessageBoxResult.OK
                    ClearFilter(TreeType.None)
                Case MessageBoxResult.Cancel
                    Return False
            End Select
        End If
        Return True
    End Function

    Public Sub SetNodeDetailsWinPosition(top As Double, left As Double)
        ' Stored on the node details view model, which is created once in the constructor and
        ' reused by every node details window.
        NodeDetViewModel.WinTop = top
        NodeDetViewModel.WinLeft = left
    End Sub


#Region "Legend"

    Private _Legend As ICommand

    Public ReadOnly Property LegendCommand() As ICommand
        Get
            ' Each command is created on first access and cached, so every binding receives the
            ' same instance; this one can always execute.
            If _Legend Is Nothing Then _Legend =
                    New RelayCommand(Sub()
                                         Legend()
                                     End Sub, Function()
                                                  Return True
                                              End Function)
            Return _Legend
        End Get
    End Property

    Private Sub Legend()
        ' The setter ignores equal values, so a popup already marked open raises no further
        ' notification.
        ShowLegendPopUp = True
    End Sub

#End Region ' Legend

#Region "Find/Search"
    Private _FindNextAsset As ICommand

    Public ReadOnly Property FindNextAssetCommand() As ICommand
        Get
            If _FindNextAsset Is Nothing Then _FindNextAsset =
                    New RelayCommand(Sub()
                                         FindNextAsset()
                                     End Sub, Function()
                                                  Return True
                                              End Function)
            Return _FindNextAsset
        End Get
    End Property

    ''' <summary>
    ''' A plain find-next closes the advanced search window. Setting SelNode to Nothing before the
    ''' found node forces change notifications even when the found node is the one already selected.
    ''' </summary>
    Private Sub FindNextAsset()
        UIHelper.SetWaitCursor
        AdvancedSearchWin?.Close()
        Dim assetNode As ITreeNode = SearchAndFilterHelper.FindNextAsset
        If assetNode IsNot Nothing Then
            SelNode = Nothing
            SelNode = assetNode
        End If
        UIHelper.RemoveWaitCursor
    End Sub

    Private _FindPrevAsset As ICommand

    Public ReadOnly Property FindPrevAssetCommand() As ICommand
        Get
            If _FindPrevAsset Is Nothing Then _FindPrevAsset =
                    New RelayCommand(Sub()
                                         FindPrevAsset()
                                     End Sub, Function()
                                                  Return True
                                              End Function)
            Return _FindPrevAsset
        End Get
    End Property

    ''' <summary>
    ''' Unlike FindNextAsset, this keeps the advanced search window open and focuses it again, so
    ''' the user can keep stepping backwards from it.
    ''' </summary>
    Private Sub FindPrevAsset()
        UIHelper.SetWaitCursor
        Dim assetNode As ITreeNode = SearchAndFilterHelper.FindPreviousAsset
        If assetNode IsNot Nothing Then
            SelNode = Nothing
            SelNode = assetNode
            If AdvancedSearchWin IsNot Nothing Then AdvancedSearchWin.Focus()
        End If
        UIHelper.RemoveWaitCursor
    End Sub

    Private _FindNextAdvanced As ICommand

    Public ReadOnly Property FindNextAdvancedCommand() As ICommand
        Get
            If _FindNextAdvanced Is Nothing Then _FindNextAdvanced =
                    New RelayCommand(Sub()
                                         FindNextAdvanced()
                                     End Sub, Function()
                                                  Return True
                                              End Function)
            Return _FindNextAdvanced
        End Get
    End Property

    ''' <summary>
    ''' Same search as FindNextAsset, but the advanced search window stays open and regains focus
    ''' after the selection moves.
    ''' </summary>
    Private Sub FindNextAdvanced()
        UIHelper.SetWaitCursor
        Dim assetNode As ITreeNode = SearchAndFilterHelper.FindNextAsset
        If assetNode IsNot Nothing Then
            SelNode = Nothing
            SelNode = assetNode
            If AdvancedSearchWin IsNot Nothing Then AdvancedSearchWin.Focus()
        End If
        UIHelper.RemoveWaitCursor
    End Sub

    Private _SearchSettings As ICommand

    Public ReadOnly Property SearchSettingsCommand() As ICommand
        Get
            If _SearchSettings Is Nothing Then _SearchSettings =
                    New RelayCommand(Sub()
                                         SearchSettings()
                                     End Sub, Function()
                                                  Return True
                                              End Function)
            Return _SearchSettings
        End Get
    End Property

    ''' <summary>
    ''' Clears the previous search terms, then opens the window with this view model as its context,
    ''' so the window's commands act on the same helper and selection.
    ''' </summary>
    Private Sub SearchSettings()
        SearchAndFilterHelper.ResetSearchFields()
        AdvancedSearchWin = Ixtelix.Common.UI.WindowManager.OpenWindow(Of AdvancedSearchWindow)(Me, False, "", Nothing, False)
        ElementHost.EnableModelessKeyboardInterop(AdvancedSearchWin)
    End Sub

    Private _StopSearch As ICommand

    Public ReadOnly Property StopSearchCommand() As ICommand
        Get
            If _StopSearch Is Nothing Then _StopSearch =
                    New RelayCommand(Sub()
                                         StopSearch()
                                     End Sub, Function()
                                                  Return True
                                              End Function)
            Return _StopSearch
        End Get
    End Property

    Private Sub StopSearch()
        ' Only the search fields are reset; an open advanced search window stays open.
        SearchAndFilterHelper.ResetSearchFields()
    End Sub

    Private _CloseAdvancedSearch As ICommand

    Public ReadOnly Property CloseAdvancedSearchCommand() As ICommand
        Get
            If _CloseAdvancedSearch Is Nothing Then _CloseAdvancedSearch =
                    New RelayCommand(Of Object)(Sub(win)
                                                    CloseAdvancedSearch(win)
                                                End Sub, Function()
                                                             Return True
                                                         End Function)
            Return _CloseAdvancedSearch
        End Get
    End Property

    Private Sub CloseAdvancedSearch(win As Window)
        If win Is Nothing Then Return
        win.Close()
    End Sub

#End Region ' Find/Search

#Region "Filter"
    Private _HideRetired As ICommand

    Public ReadOnly Property HideRetiredCommand() As ICommand
        Get
            If _HideRetired Is Nothing Then _HideRetired =
                    New RelayCommand(Sub()
                                         HideRetired()
                                     End Sub, Function()
                                                  Return True
                                              End Function)
            Return _HideRetired
        End Get
    End Property

    Public Sub HideRetired()
        UIHelper.SetWaitCursor
        ' Only the client's flag is flipped here; what the tree shows for retired assets follows
        ' from Client.HideRetiredAssets.
        Client.HideRetiredAssets = Not Client.HideRetiredAssets
        UIHelper.RemoveWaitCursor
    End Sub

    Private _RunFilter As ICommand

    Public ReadOnly Property RunFilterCommand() As ICommand
        Get
            If _RunFilter Is Nothing Then _RunFilter =
                    New RelayCommand(Sub()
                                         RunFilter()
                                     End Sub, Function()
                                                  Return True
                                              End Function)
            Return _RunFilter
        End Get
    End Property

    Private Sub RunFilter()
        UIHelper.SetWaitCursor
        SearchAndFilterHelper.RunFilter()
        UIHelper.RemoveWaitCursor
    End Sub

    Private _ClearFilter As ICommand

    Public ReadOnly Property ClearFilterCommand() As ICommand
        Get
            If _ClearFilter Is Nothing Then _ClearFilter =
                    New RelayCommand(Of Object)(Sub(filterType)
                                                    ClearFilter(filterType)
                                                End Sub, Function()
                                                             Return True
                                                         End Function)
            Return _ClearFilter
        End Get
    End Property

    Private Sub ClearFilter(filterTreeType As TreeType)
        UIHelper.SetWaitCursor
        If filterTreeType = TreeType.None Then
            SearchAndFilterHelper.ResetFilters(TreeType.Group)
            SearchAndFilterHelper.ResetFilters(TreeType.Location)
            SearchAndFilterHelper.ResetFilters(TreeType.OrgUnit)
        Else
            SearchAndFilterHelper.ResetFilters(filterTreeType)
        End If
        UIHelper.RemoveWaitCursor
    End Sub

#End Region ' Filter

#Region "Menu Commands"

    Private _MenuCopy As ICommand

    Public ReadOnly Property MenuCopyCommand() As ICommand
        Get
            If _MenuCopy Is Nothing Then _MenuCopy =
                    New RelayCommand(Sub()
                                         MenuCopy(SelNode)
                                     End Sub, Function()
                                                  ' Copying is offered only when the application is
                                                  ' editable and the group tree is shown.
                                                  If App.IsViewOnly Then Return False
                                                  If TreeType <> TreeType.Group Then Return False
                                                  Return True
                                              End Function)
            Return _MenuCopy
        End Get
    End Property

    ''' <summary>
    ''' Finds the asset whose key equals the node's key with a linear scan of App.Assets; a
    ''' non-asset node finds nothing and the method returns. The copy is selected under its parent
    ''' group, and in host mode the host then shows it and updates inventory numbers for that group.
    ''' </summary>
    Private Sub MenuCopy(node As ITreeNode)
        If (node Is Nothing) Then Return
        UIHelper.SetWaitCursor
        Dim foundAsset As Asset = (From itm As Asset In App.Assets
                                   Where Object.Equals(itm.Key, node.Key)
                                   ).FirstOrDefault
        If foundAsset Is Nothing Then
            ' The early return skips the final RemoveWaitCursor, so the cursor is reset here.
            UIHelper.RemoveWaitCursor
            Return
        End If
        Dim copiedAsset = foundAsset.Copy
        Dim pbAssetKey = copiedAsset.Key
        Dim pbAssPrentGrpKey = copiedAsset.ParentGroupKey
        SelectReloadedNode(pbAssPrentGrpKey, pbAssetKey)
        If Not noCallPB Then
            OnAssetClick()
            OnUpdateInventoryNr(pbAssPrentGrpKey)
        End If
        UIHelper.RemoveWaitCursor
    End Sub

    Private _MenuChangeName As ICommand

    Public ReadOnly Property MenuChangeNameCommand() As ICommand
        Get
            If _MenuChangeName Is Nothing Then _MenuChangeName =
                    New RelayCommand(Sub()
                                         MenuChangeName()
                                     End Sub, Function()
                                                  If App.IsViewOnly Then Return False
                                                  Return True
                                              End Function)
            Return _MenuChangeName
        End Get
    End Property

    Private Sub MenuChangeName()
        ' Renaming happens in the view while edit mode is on; ExitEditMode saves the new name when
        ' the mode is switched off.
        IsInEditMode = True
    End Sub

    Private _MenuDelete As ICommand

    Public ReadOnly Property MenuDeleteCommand() As ICommand
        Get
            If _MenuDelete Is Nothing Then _MenuDelete =
                    New RelayCommand(Sub()
                                         MenuDelete()
                                     End Sub, Function()
                                                  If App.IsViewOnly Then Return False
                                                  If TreeType <> TreeType.Group Then Return False
                                                  If SelNode Is Nothing Then Return False
                                                  ' Deleting is offered only for a node that has no
                                                  ' child nodes loaded in Nodes.
                                                  If SelNode.Nodes.Count > 0 Then Return False
                                                  Return True
                                              End Function)
            Return _MenuDelete
        End Get
    End Property

    ''' <summary>
    ''' Friend, so other code in the project can delete the current selection. Detail windows close
    ''' first. The record is then looked up by Id in the collection matching the node type, deleted
    ''' and saved, and the filter list of that tree type is refreshed; asset deletions refresh no
    ''' filter list. Node types not handled leave deleted False.
    ''' </summary>
    Friend Sub MenuDelete()
        If SelNode Is Nothing Then Return
        UIHelper.SetWaitCursor
        CloseDetailsWindow()
        Dim deleted As Boolean
        Select Case SelNode.NodeType
            Case NodeType.Asset, NodeType.SubAsset
                ' ItemById may return Nothing; deleted then stays False, and neither the sort
                ' numbers nor the tree are touched.
                Dim assetToDelete = App.Assets.ItemById(SelNode.Id)
                If assetToDelete IsNot Nothing Then
                    assetToDelete.Delete()
                    App.Assets.Save(False)
                    deleted = True
                End If
            Case NodeType.Group, NodeType.SubGroup
                Dim groupToDelete = App.Groups.ItemById(SelNode.Id)
                If groupToDelete IsNot Nothing Then
                    groupToDelete.Delete()
                    App.Groups.Save(False)
                    deleted = True
                    SearchAndFilterHelper.UpdateFilterItems(TreeType.Group)
                End If
            Case NodeType.Location, NodeType.SubLocation
                Dim locationToDelete = App.Locations.ItemById(SelNode.Id)
                If locationToDelete IsNot Nothing Then
                    locationToDelete.Delete()
                    App.Locations.Save(False)
                    deleted = True
                    SearchAndFilterHelper.UpdateFilterItems(TreeType.Location)
                End If
            Case NodeType.OrgUnit, NodeType.SubOrgUnit
                Dim orgUnitToDelete = App.OrganizationalUnits.ItemById(SelNode.Id)
                If orgUnitToDelete IsNot Nothing Then
                    orgUnitToDelete.Delete()
                    App.OrganizationalUnits.Save(False)
                    deleted = True
                    SearchAndFilterHelper.UpdateFilterItems(TreeType.OrgUnit)
                End If
        End Select
        If deleted Then
            Client.NewCountForSortNbr(-1, True)
            ' The parent key and the node key are read from SelNode after the record was deleted;
            ' SelectReloadedNode reloads the parent's children from the data.
            SelectReloadedNode(SelNode.ParentNode.Key, SelNode.Key)
        End If
        UIHelper.RemoveWaitCursor
    End Sub

    Private _MenuAddGroup As ICommand

    Public ReadOnly Property MenuAddGroupCommand() As ICommand
        Get
            If _MenuAddGroup Is Nothing Then _MenuAddGroup =
                    New RelayCommand(Sub()
                                         MenuAddGroup()
                                     End Sub, Function()
                                                  If App.IsViewOnly Then Return False
                                                  If TreeType <> TreeType.Group Then Return False
                                                  Return True
                                              End Function)
            Return _MenuAddGroup
        End Get
    End Property

    Private Sub MenuAddGroup()
        If SelNode Is Nothing Then Return
        UIHelper.SetWaitCursor
        ' A group is added only when no filter is active or the user has cleared them; on cancel
        ' the wait cursor is reset and nothing changes.
        If Not FilterCheck() Then
            UIHelper.RemoveWaitCursor
            Return
        End If
        Dim parentNode As ITreeNode
        ' A Group asks the user through GetParent, a SubGroup adds beside itself under its parent,
        ' and the Client adds a top-level group. Asset nodes and other node types add nothing.
        Select Case SelNode.NodeType
            Case NodeType.Group
                parentNode = GetParent(SelNode)
                If parentNode IsNot Nothing Then AddGroupNode(parentNode)
            Case NodeType.SubGroup
                AddGroupNode(SelNode.ParentNode)
            Case NodeType.Client
                AddGroupNode(SelNode)
        End Select
        UIHelper.RemoveWaitCursor
    End Sub

    Private _MenuAddAsset As ICommand

    Public ReadOnly Property MenuAddAssetCommand() As ICommand
        Get
            If _MenuAddAsset Is Nothing Then _MenuAddAsset =
                    New RelayCommand(Sub()
                                         MenuAddAsset()
                                     End Sub, Function()
                                                  If App.IsViewOnly Then Return False
                                                  If TreeType <> TreeType.Group Then Return False
                                                  Return True
                                              End Function)
            Return _MenuAddAsset
        End Get
    End Property

    Private Sub MenuAddAsset()
        If SelNode Is Nothing Then Return
        If noCallPB Then
            ' In direct mode a new asset is possible only beside an asset or inside a group or
            ' subgroup.
            If SelNode.NodeType <> NodeType.Asset AndAlso SelNode.NodeType <> NodeType.Group AndAlso SelNode.NodeType <> NodeType.SubGroup Then Return
            UIHelper.SetWaitCursor
            Dim newAsset As Asset = App.Assets.AddNew()
            Dim parentNode As ITreeNode = Nothing
            ' Group keys follow the selection. Next to an asset, the asset's group and subgroup
            ' keys are copied and its parent is used. In a group, the group key is used with an
            ' empty subgroup. In a subgroup, the parent group's key and the subgroup key are used.
            Select Case SelNode.NodeType
                Case NodeType.Asset
                    newAsset.GroupKey = SelNode.GroupKey
                    newAsset.SubGroupKey = SelNode.SubGroupKey
                    parentNode = SelNode.ParentNode
                Case NodeType.Group
                    newAsset.GroupKey = SelNode.Key
                    newAsset.SubGroupKey = String.Empty
                    parentNode = SelNode
                Case NodeType.SubGroup
                    newAsset.GroupKey = SelNode.ParentGroupKey
                    newAsset.SubGroupKey = SelNode.Key
                    parentNode = SelNode
            End Select

            Dim newNode As New TreeNode(Client,
                                        newAsset.Key,
                                        newAsset.Id,
                                        TreeViewNodeType.Asset,
                                        parentNode,
                                        String.Empty, newAsset.IconIndex,
                                        True, newAsset.Order1, newAsset.Order2, newAsset.Order3, 0,
                                        newAsset.ParentGroupKey,
                                        newAsset.ParentPlaceKey,
                                        newAsset.ParentOrgUnitKey)
            ' For a group or subgroup the parent is SelNode itself, so IndexOf returns -1 and the
            ' new asset becomes the first child; next to an asset it goes directly after it.
            Dim ndxSelNode = parentNode.Nodes.IndexOf(SelNode)
            parentNode.Nodes.Insert(ndxSelNode + 1, newNode)
            SelNode = newNode
            ' SelNode is now the new asset node, and with noCallPB set this opens the asset
            ' details window for the new record.
            OpenAssetDetails()
            UIHelper.RemoveWaitCursor
        Else
            Select Case SelNode.NodeType
                Case NodeType.Asset
                    ' Host mode raises the event with parent, group and subgroup keys, then holds
                    ' a sort number until the next SelectReloadedNode. Next to an asset with
                    ' SortNr 203 and ChildernCount 0, the parent's count is raised and 203 + 0 + 1
                    ' = 204 is stored.
                    OnMenuNewAssetClick(SelNode.ParentGroupKey, SelNode.GroupKey, SelNode.SubGroupKey)
                    SelNode.ParentNode.ChildernCount += 1
                    newPbAssetSortNr = SelNode.SortNr + SelNode.ChildernCount + 1
                Case NodeType.Group
                    OnMenuNewAssetClick(SelNode.Key, SelNode.Key, String.Empty)
                    SelNode.ChildernCount += 1
                    ' For a group with SortNr 200 and ChildernCount 4, the count becomes 5 and 205
                    ' is stored.
                    newPbAssetSortNr = SelNode.SortNr + SelNode.ChildernCount
                Case NodeType.SubGroup
                    OnMenuNewAssetClick(SelNode.Key, SelNode.ParentGroupKey, SelNode.Key)
                    SelNode.ChildernCount += 1
                    newPbAssetSortNr = SelNode.SortNr + SelNode.ChildernCount
            End Select
        End If
    End Sub

    Private _MenuAddSubAsset As ICommand

    Public ReadOnly Property MenuAddSubAssetCommand() As ICommand
        Get
            If _MenuAddSubAsset Is Nothing Then _MenuAddSubAsset =
                    New RelayCommand(Sub()
                                         MenuAddSubAsset()
                                     End Sub, Function()
                                                  If App.IsViewOnly Then Return False
                                                  If TreeType <> TreeType.Group Then Return False
                                                  Return True
                                              End Function)
            Return _MenuAddSubAsset
        End Get
    End Property

    Private Sub MenuAddSubAsset()
        If SelNode Is Nothing Then Return
        ' Sub-assets can be added only to nodes whose TvType is TreeViewType.Product.
        If SelNode.TvType <> TreeViewType.Product Then Return
        If noCallPB Then
            If SelNode.NodeType <> NodeType.Asset AndAlso SelNode.NodeType <> NodeType.SubAsset Then Return
            UIHelper.SetWaitCursor
            Dim parentNode As ITreeNode = Nothing
            Dim newSubAsset As Asset = App.Assets.AddNew()
            newSubAsset.GroupKey = SelNode.GroupKey
            newSubAsset.SubGroupKey = SelNode.SubGroupKey
            newSubAsset.IconIndex = 5
            ' The selected node's count is raised before Order1 is derived. For example, GrpOrder1
            ' 50 with ChildernCount 2 becomes 3, and Order1 becomes 53. For a selected sub-asset
            ' it is the sub-asset's own count that is raised.
            SelNode.ChildernCount += 1
            newSubAsset.Order1 = SelNode.GrpOrder1 + SelNode.ChildernCount
            ' A sub-asset always hangs directly under an asset. Adding from a sub-asset uses that
            ' sub-asset's parent asset, so the tree never gets a sub-asset under a sub-asset.
            If SelNode.NodeType = NodeType.Asset Then
                newSubAsset.ParentAssetKey = SelNode.Key
                parentNode = SelNode
            ElseIf SelNode.NodeType = NodeType.SubAsset Then
                newSubAsset.ParentAssetKey = SelNode.ParentNode.Key
                parentNode = SelNode.ParentNode
            End If
            Dim newNode As New TreeNode(Client,
                                    newSubAsset.Key,
                                    newSubAsset.Id,
                                    TreeViewNodeType.Asset,
                                    parentNode,
                                    String.Empty, newSubAsset.IconIndex,
                                    True, newSubAsset.Order1, newSubAsset.Order2, newSubAsset.Order3, 0,
                                    newSubAsset.ParentGroupKey,
                                    newSubAsset.ParentPlaceKey,
                                    newSubAsset.ParentOrgUnitKey)
            ' Under an asset the parent is SelNode, so IndexOf returns -1 and the new sub-asset
            ' becomes the first child; from a sub-asset it is inserted right after the selected
            ' one.
            Dim ndxSelNode = parentNode.Nodes.IndexOf(SelNode)
            parentNode.Nodes.Insert(ndxSelNode + 1, newNode)
            SelNode = newNode
            OpenAssetDetails()
            UIHelper.RemoveWaitCursor
        Else
            ' The sort number is taken before the event is raised and stays pending until the next
            ' SelectReloadedNode. The event's first key is the asset's Key for an asset, but the
            ' node's ParentGroupKey for a sub-asset.
            newPbAssetSortNr = SelNode.GetSortNr(True)
            Select Case SelNode.NodeType
                Case NodeType.Asset
                    OnMenuNewSubAssetClick(SelNode.Key, SelNode.GroupKey, SelNode.SubGroupKey)
                Case NodeType.SubAsset
                    OnMenuNewSubAssetClick(SelNode.ParentGroupKey, SelNode.GroupKey, SelNode.SubGroupKey)
            End Select
        End If
    End Sub

    Private _MenuTakeFromAccounting As ICommand

    Public ReadOnly Property MenuTakeFromAccountingCommand() As ICommand
        Get
            If _MenuTakeFromAccounting Is Nothing Then _MenuTakeFromAccounting =
                    New RelayCommand(Sub()
                                         MenuTakeFromAccounting()
                                     End Sub, Function()
                                                  If App.IsViewOnly Then Return False
                                                  If TreeType <> TreeType.Group Then Return False
                                                  Return True
                                              End Function)
            Return _MenuTakeFromAccounting
        End Get
    End Property

    Private Sub MenuTakeFromAccounting()
        ' This and the following menu handlers only raise an event; the work is done by the host
        ' that subscribes. Their CanExecute checks are the same: editable application and group
        ' tree.
        OnMenuTakeFromAccountingClick
    End Sub

    Private _MenuInventorySchema As ICommand

    Public ReadOnly Property MenuInventorySchemaCommand() As ICommand
        Get
            If _MenuInventorySchema Is Nothing Then _MenuInventorySchema =
                    New RelayCommand(Sub()
                                         MenuInventorySchema()
                                     End Sub, Function()
                                                  If App.IsViewOnly Then Return False
                                                  If TreeType <> TreeType.Group Then Return False
                                                  Return True
                                              End Function)
            Return _MenuInventorySchema
        End Get
    End Property

    Private Sub MenuInventorySchema()
        OnMenuInventorySchemaClick
    End Sub

    Private _MenuManageInventory As ICommand

    Public ReadOnly Property MenuManageInventoryCommand() As ICommand
        Get
            If _MenuManageInventory Is Nothing Then _MenuManageInventory =
                    New RelayCommand(Sub()
                                         MenuManageInventory()
                                     End Sub, Function()
                                                  If App.IsViewOnly Then Return False
                                                  If TreeType <> TreeType.Group Then Return False
                                                  Return True
                                              End Function)
            Return _MenuManageInventory
        End Get
    End Property

    Private Sub MenuManageInventory()
        OnMenuManageInventoryClick()
    End Sub

    Private _MenuDeprctSchedules As ICommand

    Public ReadOnly Property MenuDeprctSchedulesCommand() As ICommand
        Get
            If _MenuDeprctSchedules Is Nothing Then _MenuDeprctSchedules =
                    New RelayCommand(Sub()
                                         MenuDeprctSchedules()
                                     End Sub, Function()
                                                  If App.IsViewOnly Then Return False
                                                  If TreeType <> TreeType.Group Then Return False
                                                  Return True
                                              End Function)
            Return _MenuDeprctSchedules
        End Get
    End Property

    Private Sub MenuDeprctSchedules()
        OnMenuDeprctSchedulesClick
    End Sub

    Private _MenuNotifictnPlans As ICommand

    Public ReadOnly Property MenuNotifictnPlansCommand() As ICommand
        Get
            If _MenuNotifictnPlans Is Nothing Then _MenuNotifictnPlans =
                    New RelayCommand(Sub()
                                         MenuNotifictnPlans()
                                     End Sub, Function()
                                                  If App.IsViewOnly Then Return False
                                                  If TreeType <> TreeType.Group Then Return False
                                                  Return True
                                              End Function)
            Return _MenuNotifictnPlans
        End Get
    End Property

    Private Sub MenuNotifictnPlans()
        OnMenuNotifictnPlansClick
    End Sub

    Private _MenuCheckInOut As ICommand

    Public ReadOnly Property MenuCheckInOutCommand() As ICommand
        Get
            If _MenuCheckInOut Is Nothing Then _MenuCheckInOut =
                    New RelayCommand(Sub()
                                         MenuCheckInOut()
                                     End Sub, Function()
                                                  If App.IsViewOnly Then Return False
                                                  If TreeType <> TreeType.Group Then Return False
                                                  Return True
                                              End Function)
            Return _MenuCheckInOut
        End Get
    End Property

    Private Sub MenuCheckInOut()
        OnMenuCheckInOutClick
    End Sub

#End Region

#Region "Events"

    Public Event AssetClick()

    ''' <summary>
    ''' Each On method only raises its event. They are Public, so the host can also raise the events
    ''' and any subscriber reacts the same way.
    ''' </summary>
    Public Sub OnAssetClick
        RaiseEvent AssetClick
    End Sub

    Public Event MenuNewAssetClick(parentKey As String, grpKey As String, subGrpKey As String)

    ''' <summary>
    ''' Raised by MenuAddAsset in host mode with the parent, group and subgroup keys derived from
    ''' the selected node.
    ''' </summary>
    Public Sub OnMenuNewAssetClick(parentKey As String, grpKey As String, subGrpKey As String)
        RaiseEvent MenuNewAssetClick(parentKey, grpKey, subGrpKey)
    End Sub

    Public Event MenuNewSubAssetClick(parentKey As String, grpKey As String, subGrpKey As String)

    Public Sub OnMenuNewSubAssetClick(parentKey As String, grpKey As String, subGrpKey As String)
        RaiseEvent MenuNewSubAssetClick(parentKey, grpKey, subGrpKey)
    End Sub

    Public Event MenuTakeFromAccountingClick()

    Public Sub OnMenuTakeFromAccountingClick
        RaiseEvent MenuTakeFromAccountingClick
    End Sub

    Public Event MenuInventorySchemaClick()

    Public Sub OnMenuInventorySchemaClick
        RaiseEvent MenuInventorySchemaClick
    End Sub

    Public Event MenuManageInventoryClick()

    Public Sub OnMenuManageInventoryClick
        RaiseEvent MenuManageInventoryClick
    End Sub

    Public Event MenuDeprctSchedulesClick()

    Public Sub OnMenuDeprctSchedulesClick
        RaiseEvent MenuDeprctSchedulesClick
    End Sub

    Public Event MenuNotifictnPlansClick()

    Public Sub OnMenuNotifictnPlansClick
        RaiseEvent MenuNotifictnPlansClick
    End Sub

    Public Event MenuCheckInOutClick()

    Public Sub OnMenuCheckInOutClick
        RaiseEvent MenuCheckInOutClick
    End Sub

    Public Event CloseDetWinClick()

    ''' <summary>
    ''' Raised by OpenAssetDetails for container nodes and by CloseDetailsWindow in host mode, so
    ''' the host can close its own details view.
    ''' </summary>
    Public Sub OnCloseDetWinClick()
        RaiseEvent CloseDetWinClick
    End Sub

    Public Event TreeTypeChanged(type As TreeType)

    ''' <summary>
    ''' Raised from ChangeTreeType only when noCallPB is False, after the tree has already been
    ''' rebuilt for the new type.
    ''' </summary>
    Public Sub OnTreeTypeChanged(type As TreeType)
        RaiseEvent TreeTypeChanged(type)
    End Sub

    Public Event InventoryNrCheck(nodeKey As String)

    Public Sub OnInventoryNrCheck(nodeKey As String)
        RaiseEvent InventoryNrCheck(nodeKey)
    End Sub

    Public Event CheckAndDeleteInv(srcKey As String, trgKey As String)

    ''' <summary>
    ''' Raised by DropNode with the moved asset's key and the drop target's key when an asset
    ''' changes its group in the group tree.
    ''' </summary>
    Public Sub OnCheckAndDeleteInv(srcKey As String, trgKey As String)
        RaiseEvent CheckAndDeleteInv(srcKey, trgKey)
    End Sub

    Public Event UpdateDprctGrp(nodeKey As String)

    ''' <summary>
    ''' Raised by DropNode right after CheckAndDeleteInv for the same moved asset.
    ''' </summary>
    Public Sub OnUpdateDprctGrp(nodeKey As String)
        RaiseEvent UpdateDprctGrp(nodeKey)
    End Sub

    Public Event CancelDragAndDrop()

    ''' <summary>
    ''' Raised after a refused drop, once the message box has been closed.
    ''' </summary>
    Public Sub OnCancelDragAndDrop
        RaiseEvent CancelDragAndDrop
    End Sub

    Public Event BeforeOpenNodeDetails()

    ''' <summary>
    ''' Raised by OpenNodeDetails after the asset window is closed and before the node window opens.
    ''' </summary>
    Public Sub OnBeforeOpenNodeDetails
        RaiseEvent BeforeOpenNodeDetails
    End Sub

    Public Event UpdateInventoryNr(parentKey As String)

    ''' <summary>
    ''' Raised by MenuCopy in host mode with the parent group key of the copied asset.
    ''' </summary>
    Public Sub OnUpdateInventoryNr(parentKey As String)
        RaiseEvent UpdateInventoryNr(parentKey)
    End Sub

#End Region

#Region "INotifyPropertyChanged"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Side effects run before PropertyChanged is raised. A TreeType change closes the windows and
    ''' rebuilds the tree, and ChangeTreeType raises TreeItemsSource inside this call. An
    ''' IsInEditMode change closes the windows or saves. An override that skips the base call loses
    ''' these effects.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        Select Case propertyName
            Case "TreeType"
                CloseDetailsWindow
                ChangeTreeType(TreeType)

            Case "IsInEditMode"
                If IsInEditMode Then
                    CloseDetailsWindow
                Else
                    ExitEditMode
                End If
        End Select

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' On a client switch, Client already reads the new App.SelectedClient, so the tree is rebuilt
    ''' for it with the current TreeType. When no client is selected nothing happens, and unlike a
    ''' TreeType change the detail windows are not closed.
    ''' </summary>
    Private Sub _app_PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Handles _app.PropertyChanged
        Select Case e.PropertyName
            Case "ClientNumber"
                If Client IsNot Nothing Then ChangeTreeType(TreeType)
        End Select
    End Sub

#End Region ' INotifyPropertyChanged

#Region "Implements INotifyPropertyChanging"

    Public Event PropertyChanging As PropertyChangingEventHandler Implements INotifyPropertyChanging.PropertyChanging

    ''' <summary>
    ''' In this class only the SelNode setter raises this event, just before the field changes.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanging(ByVal propertyName As String)
        RaiseEvent PropertyChanging(Me, New PropertyChangingEventArgs(propertyName))
    End Sub

#End Region ' Implements INotifyPropertyChanging


End Class
