' Keeps the search and filter state for an asset tree and publishes every change through
' PropertyChanged so a bound view can follow it. OnPropertyChanged is also the hub for side
' effects. Setting SearchRequest or SearchField only marks the last result as stale. FindNextAsset
' or FindPreviousAsset then rebuilds the SQL query, loads the matching rows and walks the client's
' node tree to the selected row, expanding its ancestors. On the filter side, the top-level lists
' for the group, location and org-unit trees are loaded lazily from the database. Choosing a
' top-level item refills the matching sub-list in place, re-selects its first entry and refreshes
' the state text.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Ixtelix.Columna.Dal
Imports Ixtelix.Core
Imports Ixtelix.Data

Public Class SearchAndFilterHelper
    Implements INotifyPropertyChanged
    Private _App As Application

    ''' <summary>
    ''' Rejects a missing Application because every query, sort order and client lookup below reads
    ''' through it.
    ''' </summary>
    Public Sub New(app As Application)
        If app Is Nothing Then
            Throw New ArgumentNullException("app")
        End If
        _App = app

        ' A new helper searches by name. The three combo wrappers are built once over the readonly
        ' sub-lists, which LoadSubFilterItems later clears and refills without replacing them.
        _SearchField = SearchField.Name
        _SubGroupFilterItems = New CboItems(Of FilterItem)(subGroupList, Nothing, "*")
        _SubLocationFilterItems = New CboItems(Of FilterItem)(subLocationList, Nothing, "*")
        _SubOrgUnitFilterItems = New CboItems(Of FilterItem)(subOrgUnitList, Nothing, "*")
    End Sub

    Private ReadOnly Property App As Application
        Get
            Return _App
        End Get
    End Property

    ''' <summary>
    ''' Read from App on every access, so search and filter calls always work on whichever client is
    ''' currently selected.
    ''' </summary>
    Private ReadOnly Property Client As Client
        Get
            Return App.SelectedClient
        End Get
    End Property

#Region "Search"
    Private _searchRequest As String
    Public Property SearchRequest As String
        Get
            Return _searchRequest
        End Get
        Set(value As String)
            ' String.Equals treats Nothing and an empty string as different, so replacing Nothing
            ' with "" still raises a change and reaches ResetSearch.
            If String.Equals(_searchRequest, value) = False Then
                _searchRequest = value
                OnPropertyChanged("SearchRequest")
            End If
        End Set
    End Property

    Private _canSearch As Boolean
    Public Property CanSearch As Boolean
        Get
            Return _canSearch
        End Get
        Set(value As Boolean)
            If _canSearch <> value Then
                _canSearch = value
                OnPropertyChanged("CanSearch")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Refilled by each query and indexed by searchSelIdx; the list instance itself is never
    ''' replaced.
    ''' </summary>
    Private ReadOnly _SearchResult As New List(Of SearchResultItem)
    Private ReadOnly Property SearchResult As List(Of SearchResultItem)
        Get
            Return _SearchResult
        End Get
    End Property

    ''' <summary>
    ''' A value of -1 means no result has been shown yet, so the first FindNextAsset moves to index
    ''' 0.
    ''' </summary>
    Private searchSelIdx As Integer = -1

    Private ReadOnly Property HasSearchResult As Boolean
        Get
            Return SearchResult.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' Set to True whenever the request or field changes, and cleared by Search. FindNextAsset and
    ''' FindPreviousAsset re-query only while it is True, so paging through results does not hit the
    ''' database again.
    ''' </summary>
    Private _searchRequestChanged As Boolean
    Private Property SearchRequestChanged As Boolean
        Get
            Return _searchRequestChanged
        End Get
        Set(value As Boolean)
            If _searchRequestChanged <> value Then
                _searchRequestChanged = value
                OnPropertyChanged("SearchRequestChanged")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Discards the old results and index before deciding anything. A blank request leaves the list
    ''' empty without querying, which the Find methods then report as nothing found. In both
    ''' branches the stale flag is cleared so the next Find call pages instead of re-querying.
    ''' </summary>
    Private Function Search() As Boolean
        SearchResult.Clear()
        searchSelIdx = -1
        If String.IsNullOrWhiteSpace(SearchRequest) Then
            SearchRequestChanged = False
            Return False
        Else
            GetResultDataTable()
            SearchRequestChanged = False
            Return False
        End If
    End Function

    ''' <summary>
    ''' Pre-defines exactly the six text columns SearchResultItem reads. With
    ''' MissingSchemaAction.Ignore, any further columns returned by the query are dropped instead of
    ''' added to the table.
    ''' </summary>
    Private Sub GetResultDataTable()
        Try
            Dim sql As String = FormSearchQuery()
            Dim dt As New DataTable
            If dt.Columns.Count = 0 Then
                dt.Columns.Add("Key")
                dt.Columns.Add("ParentKey")
                dt.Columns.Add("GrpNodeKey")
                dt.Columns.Add("SubGrpNodeKey")
                dt.Columns.Add("TvType")
                dt.Columns.Add("Name")
            End If
            AnlDataSet.GetInstance.LoadFromTable(dt, sql, MissingSchemaAction.Ignore, False)
            ' Cleared again so that a direct call never appends to earlier rows.
            SearchResult.Clear()
            For Each dataRow As DataRow In dt.Rows
                SearchResult.Add(New SearchResultItem(dataRow))
            Next
            OnPropertyChanged("HasSearchResult")
        Catch ex As Exception
            ' Failures go back to the caller unchanged; the Finally block still closes the shared
            ' connection on both success and failure.
            Throw
        Finally
            AnlDataSet.GetInstance.CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the tree-specific resource template with {0} client number, {1} column expression, {2}
    ''' escaped search text and {3} order-by list. Example: TreeSort Alphabetical, SearchField Name
    ''' and request O'Neil give [astr_bez], O''Neil and "[GroupName], [SubGroupName], [Name]". A
    ''' TreeSort or SearchField outside these cases leaves its part empty.
    ''' </summary>
    Private Function FormSearchQuery() As String
        Dim query As String
        Dim sortCer As String = String.Empty
        Select Case App.TreeSort
            Case TreeSortValue.Manually
                sortCer = "[SortNr]"
            Case TreeSortValue.Alphabetical
                sortCer = "[GroupName], [SubGroupName], [Name]"
            Case TreeSortValue.AssetStatus
                sortCer = "[GroupName], [SubGroupName], [Status], [Name]"
            Case TreeSortValue.InventoryNr
                sortCer = "[GroupName], [SubGroupName], [InventoryNumber]"
        End Select
        Dim searchCer As String = String.Empty
        Select Case Me.SearchField
            Case SearchField.Name
                searchCer = "[astr_bez]"
            Case SearchField.PurchaseDate
                ' Style 104 is SQL Server's dd.mm.yyyy format, so a date request is matched
                ' against text such as 31.12.2020 rather than a date value.
                searchCer = "CONVERT(varchar(10), [astr_datkauf], 104)"
            Case SearchField.PurchasePrice
                searchCer = "[astr_kaufp]"
            Case SearchField.MarketValue
                searchCer = "[astr_verkw]"
            Case SearchField.InsuranceValue
                searchCer = "[astr_versw]"
            Case SearchField.PolicyNr
                searchCer = "[astr_ver]"
            Case SearchField.InventoryNr
                searchCer = "[astr_inv]"
            Case SearchField.SerialNr
                searchCer = "[astr_ser]"
            Case SearchField.UserDefined
                searchCer = "[astr_lokal]"
        End Select

        ' Single quotes are doubled so the user's text stays inside the SQL string literal of the
        ' template. SearchRequest must not be Nothing here, which Search guarantees by skipping
        ' blank requests.
        Dim searchText As String = Me.SearchRequest.Replace("'", "''")
        Select Case Client.TreeType
            Case TreeType.Group
                query = String.Format(My.Resources.ApiSqlStrings.SearchInGroupTree, App.ClientNumber, searchCer, searchText, sortCer)
            Case TreeType.Location
                query = String.Format(My.Resources.ApiSqlStrings.SearchInLocationTree, App.ClientNumber, searchCer, searchText, sortCer)
            Case TreeType.OrgUnit
                query = String.Format(My.Resources.ApiSqlStrings.SearchInOrgUnitTree, App.ClientNumber, searchCer, searchText, sortCer)
            ' Tree types other than the three handled ones yield no query.
            Case Else
                Return Nothing
        End Select
        Return query
    End Function

    Private Function GetNode(rootNode As ITreeNode, searchedKey As String) As ITreeNode
        If rootNode Is Nothing Then Return Nothing
        If rootNode.Nodes Is Nothing Then Return Nothing
        If rootNode.IsExpanded = False Then rootNode.LoadNodes(False)

        Dim reqNode As ITreeNode = rootNode.Nodes.Where(Function(itm) Equals(itm.Key.ToString(), searchedKey)).FirstOrDefault
        If reqNode IsNot Nothing Then Return reqNode
        For Each childNode As ITreeNode In rootNode.Nodes
            reqNode = GetNode(childNode, searchedKey)
            If reqNode IsNot Nothing Then Return reqNode
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Rebuilds the path from the client's top-level nodes down to the row's node, using the keys
    ''' stored in the row. LoadNodes(False) is called on each level before its children are
    ''' searched. Keys are compared as strings via Key.ToString().
    ''' </summary>
    Private Function GetNode(resultItem As SearchResultItem) As ITreeNode
        If resultItem Is Nothing Then Return Nothing
        Dim reqNode As ITreeNode
        Select Case resultItem.TvType
            Case AssetType.Asset
                ' With a sub-group key the path is group, then sub-group, then the asset.
                ' Alternatively it is group, sub-group, an intermediate node named by ParentKey,
                ' then the asset. Example: GrpNodeKey G1, SubGrpNodeKey S4 and ParentKey S4 find
                ' the asset directly under S4. ParentKey K7 instead goes G1, S4, K7, asset.
                If String.IsNullOrWhiteSpace(resultItem.SubGrpNodeKey) = False Then
                    Dim grpNode As ITreeNode = Client.Nodes.Where(Function(itm) Equals(itm.Key.ToString(), resultItem.GrpNodeKey)).FirstOrDefault
                    grpNode.LoadNodes(False)
                    Dim subGrpNode As ITreeNode = grpNode.Nodes.Where(Function(itm) Equals(itm.Key.ToString(), resultItem.SubGrpNodeKey)).FirstOrDefault
                    subGrpNode.LoadNodes(False)
                    If String.Equals(resultItem.ParentKey, resultItem.SubGrpNodeKey) Then
                        reqNode = subGrpNode.Nodes.Where(Function(itm) Equals(itm.Key.ToString(), resultItem.Key)).FirstOrDefault
                        Return reqNode
                    Else
                        Dim classGrpNode As ITreeNode = subGrpNode.Nodes.Where(Function(itm) Equals(itm.Key.ToString(), resultItem.ParentKey)).FirstOrDefault
                        classGrpNode.LoadNodes(False)
                        reqNode = classGrpNode.Nodes.Where(Function(itm) Equals(itm.Key.ToString(), resultItem.Key)).FirstOrDefault
                        Return reqNode
                    End If
                ElseIf String.IsNullOrWhiteSpace(resultItem.GrpNodeKey) = False Then
                    Dim grpNode As ITreeNode = Client.Nodes.Where(Function(itm) Equals(itm.Key.ToString(), resultItem.GrpNodeKey)).FirstOrDefault
                    grpNode.LoadNodes(False)
                    If String.Equals(resultItem.ParentKey, resultItem.GrpNodeKey) Then
                        reqNode = grpNode.Nodes.Where(Function(itm) Equals(itm.Key.ToString(), resultItem.Key)).FirstOrDefault
                        Return reqNode
                    Else
                        Dim classGrpNode As ITreeNode = grpNode.Nodes.Where(Function(itm) Equals(itm.Key.ToString(), resultItem.ParentKey)).FirstOrDefault
                        classGrpNode.LoadNodes(False)
                        reqNode = classGrpNode.Nodes.Where(Function(itm) Equals(itm.Key.ToString(), resultItem.Key)).FirstOrDefault
                        Return reqNode
                    End If
                Else
                    Return Nothing
                End If
            ' A row that is not an asset lies at most two levels deep. If its parent is the client
            ' itself, it is a top-level node. Otherwise it is a child of the top-level node whose
            ' key equals ParentKey.
            Case Else
                If resultItem.ParentKey = Client.Key Then
                    Return Client.Nodes.Where(Function(itm) Equals(itm.Key.ToString(), resultItem.Key)).FirstOrDefault
                Else
                    Dim classNode As ITreeNode = Client.Nodes.Where(Function(itm) Equals(itm.Key.ToString(), resultItem.ParentKey)).FirstOrDefault
                    classNode.LoadNodes(False)
                    Return classNode.Nodes.Where(Function(itm) Equals(itm.Key.ToString(), resultItem.Key)).FirstOrDefault
                End If
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs when the request becomes blank. Marking the request as changed makes the next Find call
    ''' run Search, which then finds the request blank and reports no result. CanSearch is switched
    ''' off so a bound search command is disabled.
    ''' </summary>
    Private Sub ResetSearch()
        searchSelIdx = -1
        SearchResult.Clear()
        Me.SearchRequestChanged = True
        CanSearch = False
        Me.OnPropertyChanged("HasSearchResult")
    End Sub

    ''' <summary>
    ''' Expands every ancestor up to the root, but not the node itself, so the found node becomes
    ''' visible without opening its own children.
    ''' </summary>
    Private Sub ExpandParentNodes(node As ITreeNode)
        If node Is Nothing Then Exit Sub
        If node.ParentNode Is Nothing Then Exit Sub
        node.ParentNode.IsExpanded = True
        ExpandParentNodes(node.ParentNode)
    End Sub

    ''' <summary>
    ''' Status text for the view, written by the Find methods and emptied by ClearResults.
    ''' </summary>
    Private _SearchResultState As String
    Public Property SearchResultState As String
        Get
            Return _SearchResultState
        End Get
        Set(value As String)
            If String.Equals(_SearchResultState, value) = False Then
                _SearchResultState = value
                OnPropertyChanged("SearchResultState")
            End If
        End Set
    End Property

    Private _searchField As SearchField
    Public Property SearchField As SearchField
        Get
            Return _searchField
        End Get
        Set(value As SearchField)
            If _searchField <> value Then
                _searchField = value
                OnPropertyChanged("SearchField")
            End If
        End Set
    End Property

#End Region

#Region "Filter"

    ''' <summary>
    ''' Selects which sub-list LoadSubFilterItems refills and which of the client's trees RunFilter
    ''' clears.
    ''' </summary>
    Private _treeTypeFilter As TreeType
    Public Property TreeTypeFilter As TreeType
        Get
            Return _treeTypeFilter
        End Get
        Set(value As TreeType)
            If _treeTypeFilter <> value Then
                _treeTypeFilter = value
                OnPropertyChanged("TreeTypeFilter")
            End If
        End Set
    End Property

    Private _isFilterActive As Boolean
    Public Property IsFilterActive As Boolean
        Get
            Return _isFilterActive
        End Get
        Set(value As Boolean)
            If _isFilterActive <> value Then
                _isFilterActive = value
                OnPropertyChanged("IsFilterActive")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Index fields start at -1, which means nothing is selected. OnPropertyChanged moves a sub
    ''' index to -1 and then to 0 around each sub-list reload.
    ''' </summary>
    Private _selGroupFilter As FilterItem
    Private _selSubGroupFilter As FilterItem
    Private _selGroupFilterIndex As Integer = -1
    Private _selSubGroupFilterIndex As Integer = -1
    Private _selLocationFilter As FilterItem
    Private _selSubLocationFilter As FilterItem
    Private _selLocationFilterIndex As Integer = -1
    Private _selSubLocationFilterIndex As Integer = -1
    Private _selOrgUnitFilter As FilterItem
    Private _selSubOrgUnitFilter As FilterItem
    Private _selOrgUnitFilterIndex As Integer = -1
    Private _selSubOrgUnitFilterIndex As Integer = -1

    ''' <summary>
    ''' Combines the selections into display text. For example, group Building A with sub-group
    ''' Floor 2 gives "Building A / Floor 2", a group alone gives its name, and no selection gives
    ''' an empty string. A sub selection is expected only alongside a group selection.
    ''' </summary>
    Public ReadOnly Property GroupFilterState As String
        Get
            If SelSubGroupFilter Is Nothing Then
                If SelGroupFilter Is Nothing Then
                    Return String.Empty
                Else
                    Return SelGroupFilter.Name
                End If
            Else
                Return String.Format("{0} / {1}", SelGroupFilter.Name, SelSubGroupFilter.Name)
            End If
        End Get
    End Property

    Public ReadOnly Property LocationFilterState As String
        Get
            If SelSubLocationFilter Is Nothing Then
                If SelLocationFilter Is Nothing Then
                    Return String.Empty
                Else
                    Return SelLocationFilter.Name
                End If
            Else
                Return String.Format("{0} / {1}", SelLocationFilter.Name, SelSubLocationFilter.Name)
            End If
        End Get
    End Property

    Public ReadOnly Property OrgUnitFilterState As String
        Get
            If SelSubOrgUnitFilter Is Nothing Then
                If SelOrgUnitFilter Is Nothing Then
                    Return String.Empty
                Else
                    Return SelOrgUnitFilter.Name
                End If
            Else
                Return String.Format("{0} / {1}", SelOrgUnitFilter.Name, SelSubOrgUnitFilter.Name)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Cached top-level lists that stay Nothing until first read. UpdateFilterItems sets them back
    ''' to Nothing to force a reload.
    ''' </summary>
    Private _groupFilterItems As ObservableCollection(Of FilterItem)
    Private _locationFilterItems As ObservableCollection(Of FilterItem)
    Private _orgUnitFilterItems As ObservableCollection(Of FilterItem)

    ''' <summary>
    ''' Appends rows to the given list instead of replacing it, so callers pass a new or freshly
    ''' cleared collection. A Nothing list or parentKey returns Nothing without a query. For the
    ''' sub-lists this leaves them empty when no top-level item is selected. The template receives
    ''' {0} tree type number and {1} the parent key with quotes doubled.
    ''' </summary>
    Private Function LoadFilterItems(list As ObservableCollection(Of FilterItem), parentKey As String, treeTypeNr As Integer) As ObservableCollection(Of FilterItem)
        If list Is Nothing Then Return Nothing
        If parentKey Is Nothing Then Return Nothing
        Try
            Dim sql As String = String.Format(My.Resources.ApiSqlStrings.FilterItems, treeTypeNr, parentKey.Replace("'", "''"))
            Dim dataTable As New DataTable
            dataTable.Columns.Add("Key")
            dataTable.Columns.Add("Name")
            AnlDataSet.GetInstance.LoadFromTable(dataTable, sql, MissingSchemaAction.Ignore, False)
            For Each dataRow As DataRow In dataTable.Rows
                list.Add(New FilterItem(CStr(dataRow(0)), CStr(dataRow(1))))
            Next
            Return list
        Catch ex As Exception
            Throw
        Finally
            ' The shared connection is closed even when loading fails.
            AnlDataSet.GetInstance.CloseConnection()
        End Try
    End Function

    Public ReadOnly Property GroupFilterItems As ObservableCollection(Of FilterItem)
        Get
            If _groupFilterItems Is Nothing Then
                ' The top-level entries are the children of the client key for the group tree
                ' type.
                _groupFilterItems = LoadFilterItems(New ObservableCollection(Of FilterItem), Client.Key, CInt(TreeType.Group))
            End If
            Return _groupFilterItems
        End Get
    End Property

    ''' <summary>
    ''' Readonly because the CboItems wrapper built in the constructor holds this instance.
    ''' Replacing it would leave the wrapper showing a stale list.
    ''' </summary>
    Private ReadOnly subGroupList As New ObservableCollection(Of FilterItem)
    Private ReadOnly _SubGroupFilterItems As CboItems
    Public ReadOnly Property SubGroupFilterItems As CboItems
        Get
            Return _SubGroupFilterItems
        End Get
    End Property

    ''' <summary>
    ''' Assigning a different item makes OnPropertyChanged reload the sub-group list and refresh
    ''' GroupFilterState.
    ''' </summary>
    Public Property SelGroupFilter As FilterItem
        Get
            Return _selGroupFilter
        End Get
        Set(value As FilterItem)
            If Equals(_selGroupFilter, value) = False Then
                _selGroupFilter = value
                OnPropertyChanged("SelGroupFilter")
            End If
        End Set
    End Property

    Public Property SelSubGroupFilter As FilterItem
        Get
            Return _selSubGroupFilter
        End Get
        Set(value As FilterItem)
            If Equals(_selSubGroupFilter, value) = False Then
                _selSubGroupFilter = value
                OnPropertyChanged("SelSubGroupFilter")
            End If
        End Set
    End Property

    Public Property SelGroupFilterIndex As Integer
        Get
            Return _selGroupFilterIndex
        End Get
        Set(value As Integer)
            If _selGroupFilterIndex <> value Then
                _selGroupFilterIndex = value
                OnPropertyChanged("SelGroupFilterIndex")
            End If
        End Set
    End Property

    Public Property SelSubGroupFilterIndex As Integer
        Get
            Return _selSubGroupFilterIndex
        End Get
        Set(value As Integer)
            If _selSubGroupFilterIndex <> value Then
                _selSubGroupFilterIndex = value
                OnPropertyChanged("SelSubGroupFilterIndex")
            End If
        End Set
    End Property

    Public ReadOnly Property LocationFilterItems As ObservableCollection(Of FilterItem)
        Get
            If _locationFilterItems Is Nothing Then
                _locationFilterItems = LoadFilterItems(New ObservableCollection(Of FilterItem), Client.Key, CInt(TreeType.Location))
            End If
            Return _locationFilterItems
        End Get
    End Property

    Private ReadOnly subLocationList As New ObservableCollection(Of FilterItem)
    Private ReadOnly _SubLocationFilterItems As CboItems
    Public ReadOnly Property SubLocationFilterItems As CboItems
        Get
            Return _SubLocationFilterItems
        End Get
    End Property

    Public Property SelLocationFilter As FilterItem
        Get
            Return _selLocationFilter
        End Get
        Set(value As FilterItem)
            If Equals(_selLocationFilter, value) = False Then
                _selLocationFilter = value
                OnPropertyChanged("SelLocationFilter")
            End If
        End Set
    End Property

    Public Property SelSubLocationFilter As FilterItem
        Get
            Return _selSubLocationFilter
        End Get
        Set(value As FilterItem)
            If Equals(_selSubLocationFilter, value) = False Then
                _selSubLocationFilter = value
                OnPropertyChanged("SelSubLocationFilter")
            End If
        End Set
    End Property

    Public Property SelLocationFilterIndex As Integer
        Get
            Return _selLocationFilterIndex
        End Get
        Set(value As Integer)
            If _selLocationFilterIndex <> value Then
                _selLocationFilterIndex = value
                OnPropertyChanged("SelLocationFilterIndex")
            End If
        End Set
    End Property

    Public Property SelSubLocationFilterIndex As Integer
        Get
            Return _selSubLocationFilterIndex
        End Get
        Set(value As Integer)
            If _selSubLocationFilterIndex <> value Then
                _selSubLocationFilterIndex = value
                OnPropertyChanged("SelSubLocationFilterIndex")
            End If
        End Set
    End Property

    Public ReadOnly Property OrgUnitFilterItems As ObservableCollection(Of FilterItem)
        Get
            If _orgUnitFilterItems Is Nothing Then
                _orgUnitFilterItems = LoadFilterItems(New ObservableCollection(Of FilterItem), Client.Key, CInt(TreeType.OrgUnit))
            End If
            Return _orgUnitFilterItems
        End Get
    End Property

    Private ReadOnly subOrgUnitList As New ObservableCollection(Of FilterItem)
    Private ReadOnly _SubOrgUnitFilterItems As CboItems
    Public ReadOnly Property SubOrgUnitFilterItems As CboItems
        Get
            Return _SubOrgUnitFilterItems
        End Get
    End Property

    Public Property SelOrgUnitFilter As FilterItem
        Get
            Return _selOrgUnitFilter
        End Get
        Set(value As FilterItem)
            If Equals(_selOrgUnitFilter, value) = False Then
                _selOrgUnitFilter = value
                OnPropertyChanged("SelOrgUnitFilter")
            End If
        End Set
    End Property

    Public Property SelSubOrgUnitFilter As FilterItem
        Get
            Return _selSubOrgUnitFilter
        End Get
        Set(value As FilterItem)
            If Equals(_selSubOrgUnitFilter, value) = False Then
                _selSubOrgUnitFilter = value
                OnPropertyChanged("SelSubOrgUnitFilter")
            End If
        End Set
    End Property

    Public Property SelOrgUnitFilterIndex As Integer
        Get
            Return _selOrgUnitFilterIndex
        End Get
        Set(value As Integer)
            If _selOrgUnitFilterIndex <> value Then
                _selOrgUnitFilterIndex = value
                OnPropertyChanged("SelOrgUnitFilterIndex")
            End If
        End Set
    End Property

    Public Property SelSubOrgUnitFilterIndex As Integer
        Get
            Return _selSubOrgUnitFilterIndex
        End Get
        Set(value As Integer)
            If _selSubOrgUnitFilterIndex <> value Then
                _selSubOrgUnitFilterIndex = value
                OnPropertyChanged("SelSubOrgUnitFilterIndex")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Chooses the branch from TreeTypeFilter alone, not from which selection changed.
    ''' TreeTypeFilter must therefore match the tree type before a top-level selection is set, or a
    ''' different sub-list is refilled. Each branch clears its list first because LoadFilterItems
    ''' only appends.
    ''' </summary>
    Private Sub LoadSubFilterItems()
        Select Case TreeTypeFilter
            Case TreeType.Group
                subGroupList.Clear()
                LoadFilterItems(subGroupList, SelGroupFilter?.Key, CInt(TreeType.Group))
            Case TreeType.Location
                subLocationList.Clear()
                LoadFilterItems(subLocationList, SelLocationFilter?.Key, CInt(TreeType.Location))
            Case TreeType.OrgUnit
                subOrgUnitList.Clear()
                LoadFilterItems(subOrgUnitList, SelOrgUnitFilter?.Key, CInt(TreeType.OrgUnit))
        End Select
    End Sub

    ''' <summary>
    ''' Marks filtering as active and asks the client to clear the tree of the current
    ''' TreeTypeFilter.
    ''' </summary>
    Public Sub RunFilter()
        IsFilterActive = True
        Client.ClearTree(TreeTypeFilter)
    End Sub

    ''' <summary>
    ''' Clears one tree type's top-level selection, which also triggers the sub-list cascade in
    ''' OnPropertyChanged, then clears that tree. IsFilterActive goes back to False only once all
    ''' three top-level selections are Nothing; sub selections are not checked.
    ''' </summary>
    Public Sub ResetFilters(selTreeType As TreeType)
        Select Case selTreeType
            Case TreeType.Group
                SelGroupFilter = Nothing
                OnPropertyChanged("GroupFilterItems")
                Client.ClearTree(selTreeType)
            Case TreeType.Location
                SelLocationFilter = Nothing
                OnPropertyChanged("LocationFilterItems")
                Client.ClearTree(selTreeType)
            Case TreeType.OrgUnit
                SelOrgUnitFilter = Nothing
                OnPropertyChanged("OrgUnitFilterItems")
                Client.ClearTree(selTreeType)
        End Select
        If SelGroupFilter Is Nothing AndAlso SelLocationFilter Is Nothing AndAlso SelOrgUnitFilter Is Nothing Then IsFilterActive = False
    End Sub

    ''' <summary>
    ''' Dropping the cache and raising the notification makes a bound view re-read the property,
    ''' whose getter then reloads the list from the database. Unknown tree types are ignored.
    ''' </summary>
    Public Sub UpdateFilterItems(filtertype As TreeType)
        Select Case filtertype
            Case TreeType.Group
                _groupFilterItems = Nothing
                OnPropertyChanged("GroupFilterItems")
            Case TreeType.Location
                _locationFilterItems = Nothing
                OnPropertyChanged("LocationFilterItems")
            Case TreeType.OrgUnit
                _orgUnitFilterItems = Nothing
                OnPropertyChanged("OrgUnitFilterItems")
            Case Else
                Return
        End Select
    End Sub
#End Region

#Region "INotifyPropertyChanged"
    ''' <summary>
    ''' Component publishes the PropertyChanged event to notify consuming code
    ''' when a property of the component has changed.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Method used to notify the PropertyChanged event that a property of the
    ''' component changed
    ''' </summary>
    ''' <param name="propertyName">Name of the property that changed.</param>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        ' Side effects run before the event is raised. As a result, notifications for dependent
        ' properties, such as a sub-list or a state string, reach listeners before the
        ' notification for the property that caused them.
        Select Case propertyName
            ' A non-blank request only marks the old result as stale and enables searching; no
            ' query runs until FindNextAsset or FindPreviousAsset.
            Case "SearchRequest"
                If String.IsNullOrWhiteSpace(SearchRequest) Then
                    ResetSearch()
                Else
                    SearchRequestChanged = True
                    CanSearch = True
                End If
            ' Changing the column searched makes the current results stale and clears the status
            ' text.
            Case "SearchField"
                SearchRequestChanged = True
                ClearResults()
            Case "SelGroupFilter"
                ' The order matters: the index is moved to -1 before the list is refilled, and set
                ' to 0 only after the list notification. A view bound to the index therefore
                ' selects the first entry of the new list, not a position in the old one.
                SelSubGroupFilterIndex = -1
                LoadSubFilterItems()
                OnPropertyChanged("SubGroupFilterItems")
                SelSubGroupFilterIndex = 0
                OnPropertyChanged("GroupFilterState")
            Case "SelSubGroupFilter"
                OnPropertyChanged("GroupFilterState")
            Case "SelLocationFilter"
                SelSubLocationFilterIndex = -1
                LoadSubFilterItems()
                OnPropertyChanged("SubLocationFilterItems")
                SelSubLocationFilterIndex = 0
                OnPropertyChanged("LocationFilterState")
            Case "SelSubLocationFilter"
                OnPropertyChanged("LocationFilterState")
            Case "SelOrgUnitFilter"
                SelSubOrgUnitFilterIndex = -1
                LoadSubFilterItems()
                OnPropertyChanged("SubOrgUnitFilterItems")
                SelSubOrgUnitFilterIndex = 0
                OnPropertyChanged("OrgUnitFilterState")
            Case "SelSubOrgUnitFilter"
                OnPropertyChanged("OrgUnitFilterState")
        End Select
        ' Raised for every property name, including those that only trigger cascades.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region
    ''' <summary>
    ''' Steps forward with wrap-around. Example with 3 results: index -1 goes to 0, shown as result
    ''' 1 of 3. Index 2 is first reset to -1 and then becomes 0 again. The status text reports a
    ''' one-based position.
    ''' </summary>
    Public Function FindNextAsset() As ITreeNode
        If SearchRequestChanged Then Search()
        If HasSearchResult Then
            If searchSelIdx = SearchResult.Count - 1 Then
                searchSelIdx = -1
            End If
            searchSelIdx += 1
            Dim foundNode As ITreeNode = GetNode(SearchResult(searchSelIdx))
            ExpandParentNodes(foundNode)
            SearchResultState = $"Ergebnis {searchSelIdx + 1} Von {SearchResult.Count} wird angezeigt"
            Return foundNode
        Else
            SearchResultState = "Nichts gefunden"
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Steps backward with wrap-around. Example with 3 results: a first call from -1, or any call
    ''' from 0, jumps to Count = 3 and then to 2, shown as result 3 of 3.
    ''' </summary>
    Public Function FindPreviousAsset() As ITreeNode
        If SearchRequestChanged Then Search()
        If HasSearchResult Then
            If searchSelIdx <= 0 Then
                searchSelIdx = SearchResult.Count
            End If
            searchSelIdx -= 1
            Dim foundNode As ITreeNode = GetNode(SearchResult(searchSelIdx))
            ExpandParentNodes(foundNode)
            SearchResultState = $"Ergebnis {searchSelIdx + 1} Von {SearchResult.Count} wird angezeigt"
            Return foundNode
        Else
            SearchResultState = "Nichts gefunden"
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Setting an empty request resets the search through OnPropertyChanged, but only if the
    ''' request was not already empty. The field is then set to PurchaseDate, and ClearResults
    ''' empties the status text.
    ''' </summary>
    Public Sub ResetSearchFields()
        SearchRequest = String.Empty
        SearchField = SearchField.PurchaseDate
        ClearResults()
    End Sub

    ''' <summary>
    ''' Only the status text is cleared. The result list and index stay until the next Search.
    ''' </summary>
    Friend Sub ClearResults()
        SearchResultState = String.Empty
    End Sub
End Class
