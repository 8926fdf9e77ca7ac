' Keeps the nodes of the asset, group, location and org unit trees in order, and in the right
' grouping, when the user moves them. A module-wide OneNodeList holds one client's nodes in load
' order. LoadOneNodeList fills it, the insert and move helpers rearrange it, and
' NewCountForSortNbr numbers its entries 1 to n, with _sortingInProgress guarding against
' re-entry. DropOnto drives a drag and drop: CanDragAndDrop decides whether it is allowed,
' UpdateParentKey and UpdateGrouping rewrite the anl_str row for the client's tree type, and
' UpdateNodesSortNr shifts sort numbers; then the client is renumbered and reloaded. Further
' helpers compute the next free sort number, read the largest order and refresh HasChildren flags.
Imports Ixtelix.Data
Imports Ixtelix.Columna.Dal
Imports Ixtelix.Ces.Api

Public Module TreeNodeExtension

#Region "NodeOrder Permanent"
    ''' <summary>
    ''' Set while NewCountForSortNbr runs, so a nested call returns at once instead of clearing and
    ''' refilling OneNodeList while the outer call iterates it. It is module-wide, so it blocks
    ''' nested calls for any client.
    ''' </summary>
    Private _sortingInProgress As Boolean
    Private oneNodeListIsLoaded As Boolean

    ''' <summary>
    ''' Flat list of one client's nodes of every type, in the order the GetOneListGrpTree statement
    ''' returns them. Its positions, not the stored SortNr values, decide the numbers
    ''' NewCountForSortNbr hands out. It is shared by every method in the module and is cleared and
    ''' refilled on each load.
    ''' </summary>
    Private ReadOnly Property OneNodeList As List(Of SortTreeNode) = New List(Of SortTreeNode)

    ''' <summary>
    ''' Clears OneNodeList and refills it with one SortTreeNode per row of the client's
    ''' GetOneListGrpTree query, read into a table with Key, Name, SortNr and TvType columns. The
    ''' list is cleared before the query, so a load that fails leaves it empty or partly filled. The
    ''' connection is closed in Finally whether or not loading succeeds.
    ''' </summary>
    Friend Sub LoadOneNodeList(Client As Client, Optional reload As Boolean = False)
        Try

            OneNodeList.Clear()

            Dim dt As New DataTable
            dt.Columns.Add("Key")
            dt.Columns.Add("Name")
            dt.Columns.Add("SortNr")
            dt.Columns.Add("TvType")
            Dim sql As String = String.Format(My.Resources.ApiSqlStrings.GetOneListGrpTree, Client.Id)
            AnlDataSet.GetInstance.LoadFromTable(dt, sql)
            For Each item As DataRow In dt.Rows
                OneNodeList.Add(New SortTreeNode(item))
            Next
        Catch ex As Exception
            Throw
        Finally
            AnlDataSet.GetInstance.CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first entry equal to item. A null item, an empty list or an item not in the list
    ''' leaves the list untouched.
    ''' </summary>
    Friend Sub RemoveFromOneNodeList(item As SortTreeNode)
        If item Is Nothing Then Return
        If OneNodeList.Count = 0 Then Return
        OneNodeList.Remove(item)
    End Sub

    ''' <summary>
    ''' When a client is given, OneNodeList is first reloaded from the database, dropping any
    ''' in-memory reordering. The item goes right after afterNode: afterNode at index 2 puts item at
    ''' index 3. If afterNode is not in the list, IndexOf gives -1 and the item lands at index 0.
    ''' </summary>
    Private Sub InsertAfterNode(item As SortTreeNode, afterNode As SortTreeNode, Optional client As Client = Nothing)
        If item Is Nothing Then Return
        If afterNode Is Nothing Then Throw New ArgumentNullException(NameOf(afterNode))
        If client IsNot Nothing Then LoadOneNodeList(client, True)
        Dim indx = OneNodeList.IndexOf(afterNode)
        OneNodeList.Insert(indx + 1, item)
    End Sub

    ''' <summary>
    ''' Applies the same insertion to OneNodeList (reloaded for the client) and then to the bound
    ''' collection, so both show item right after afterNode. The shared list is updated before the
    ''' check on list, so a null list still changes OneNodeList. An afterNode missing from list puts
    ''' item first.
    ''' </summary>
    Friend Sub InsertAfterNode(list As ObjectModel.ObservableCollection(Of SortTreeNode), item As SortTreeNode, afterNode As SortTreeNode, client As Client)
        InsertAfterNode(item, afterNode, client)
        If list Is Nothing OrElse item Is Nothing Then Return
        If afterNode Is Nothing Then Throw New ArgumentNullException(NameOf(afterNode))
        Dim indx = list.IndexOf(afterNode)
        list.Insert(indx + 1, item)
    End Sub

    ''' <summary>
    ''' Moves item within OneNodeList to just after afterNode by removing it and inserting it again,
    ''' without reloading from the database. An item not yet in the list is simply inserted.
    ''' </summary>
    Friend Sub MoveNode(item As SortTreeNode, afterNode As SortTreeNode, lastGrp As Boolean)
        If item Is Nothing Then Return
        If afterNode Is Nothing Then Throw New ArgumentNullException(NameOf(afterNode))
        RemoveNodes(item)
        InsertNodes(item, afterNode)
    End Sub

    Private Sub RemoveNodes(item As SortTreeNode)
        If item Is Nothing Then Return
        RemoveFromOneNodeList(item)
    End Sub

    Private Sub InsertNodes(item As SortTreeNode, afterNode As SortTreeNode)
        If item Is Nothing Then Return
        If afterNode Is Nothing Then Throw New ArgumentNullException(NameOf(afterNode))

        InsertAfterNode(item, afterNode)
    End Sub

    ''' <summary>
    ''' Follows the last child from item down the tree and returns the sort number after the deepest
    ''' node reached, which is the number a node placed after this whole subtree would get. With
    ''' lastGrp, assets are ignored and the last child is the non-asset with the highest SortNr,
    ''' ties broken by Id; otherwise every child counts. Example: a group with SortNr 5 and
    ''' subgroups 6 and 9, where 9 has no non-asset children, gives 10 with lastGrp. A null item
    ''' gives 0.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Function GetSortNr(item As ITreeNode, lastGrp As Boolean) As Integer
        If item Is Nothing Then Return 0
        Dim nodes = GetNodeList(item, lastGrp)
        'if collection is nothing return item sortnr
        If nodes Is Nothing Then Return item.SortNr + 1

        'collection has items return sortnr of lastGroup
        If nodes.Count > 0 Then
            ' GetLastNode returns a child here because the list is non-empty, so each recursion
            ' goes one level deeper and ends at a node without children.
            Return GetSortNr(GetLastNode(item, lastGrp), lastGrp)
        Else
            Return item.SortNr + 1
        End If
    End Function

    ''' <summary>
    ''' Walks down the same last-child chain as GetSortNr and returns the deepest node reached, or
    ''' item itself when its chosen child list is empty.
    ''' </summary>
    Private Function GetNodeAtEnd(item As ITreeNode, lastGrp As Boolean) As ITreeNode
        If item Is Nothing Then Return Nothing
        If GetNodeList(item, lastGrp).Count > 0 Then Return GetNodeAtEnd(GetLastNode(item, lastGrp), lastGrp)
        Return item
    End Function

    ''' <summary>
    ''' Returns the child that ends the chosen list. With lastGrp, that is the last of the already
    ''' sorted non-asset children; otherwise it is the child with the highest SortNr, ties broken by
    ''' the highest Id. A node without such children returns itself.
    ''' </summary>
    Private Function GetLastNode(item As ITreeNode, lastGrp As Boolean) As ITreeNode
        If item Is Nothing Then Return Nothing
        Dim nodes = GetNodeList(item, lastGrp)
        If nodes.Count > 0 Then
            If lastGrp Then
                Return nodes.LastOrDefault
            Else
                Return item.Nodes.OrderBy(Function(itm) itm.SortNr).ThenBy(Function(itm) itm.Id).LastOrDefault
            End If
        Else
            Return item
        End If
    End Function

    ''' <summary>
    ''' Children considered for sort-number lookups. With lastGrp, only non-assets are taken,
    ''' ordered by SortNr then Id, so the last element is the tail; otherwise all children are
    ''' returned in their stored, unsorted order. Returns Nothing when the node has no children
    ''' collection, which GetSortNr treats as a leaf.
    ''' </summary>
    Private Function GetNodeList(item As ITreeNode, lastGrp As Boolean) As List(Of ITreeNode)
        If item Is Nothing Then Return Nothing
        If item.Nodes Is Nothing Then Return Nothing
        If lastGrp Then
            'collect all items without assets
            Return item.Nodes.Where(Function(itm) itm.TvType <> AssetType.Asset).OrderBy(Function(itm) itm.SortNr).ThenBy(Function(itm) itm.Id).ToList
        Else
            Return item.Nodes.ToList
        End If
    End Function


    ''' <summary>
    ''' Next free Order2 at the end of the location tree; item only supplies the manager. Only the
    ''' last root location (highest Order2) and its last sublocation are examined, one level deep.
    ''' The result is the last asset of that sublocation (or of the root, when it has no
    ''' sublocations) plus one, or the location's own Order2 plus one when it has no assets.
    ''' Example: roots 3 and 7, root 7's sublocations 8 and 12, sublocation 12's assets 13 and 15
    ''' give 16. No root locations gives 1.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Function GetSortNr(item As Location) As Integer
        If item Is Nothing Then Return 0
        Dim lstRoot = item.Manager.RootLocations.OrderBy(Function(itm) itm.Order2).LastOrDefault
        If lstRoot Is Nothing Then Return 1
        Dim lstSub = lstRoot.SubLocations.OrderBy(Function(itm) itm.Order2).LastOrDefault
        If lstSub Is Nothing Then
            Dim lstAsset = lstRoot.Assets.OrderBy(Function(itm) itm.Order2).LastOrDefault
            If lstAsset Is Nothing Then Return lstRoot.Order2 + 1
            Return lstAsset.Order2 + 1
        Else
            Dim lstAsset = lstSub.Assets.OrderBy(Function(itm) itm.Order2).LastOrDefault
            If lstAsset Is Nothing Then Return lstSub.Order2 + 1
            Return lstAsset.Order2 + 1
        End If
    End Function

    ''' <summary>
    ''' Same lookup as the Location overload, over the org unit tree and its Order3 values. No root
    ''' units gives 1; otherwise the result is the highest Order3 among the last unit's assets, or
    ''' of the unit itself, plus one.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Function GetSortNr(item As OrganizationalUnit) As Integer
        If item Is Nothing Then Return 0
        Dim lstRoot = item.Manager.RootOrgUnits.OrderBy(Function(itm) itm.Order3).LastOrDefault
        If lstRoot Is Nothing Then Return 1
        Dim lstSub = lstRoot.SubOrganizationalUnits.OrderBy(Function(itm) itm.Order3).LastOrDefault
        If lstSub Is Nothing Then
            Dim lstAsset = lstRoot.Assets.OrderBy(Function(itm) itm.Order3).LastOrDefault
            If lstAsset Is Nothing Then Return lstRoot.Order3 + 1
            Return lstAsset.Order3 + 1
        Else
            Dim lstAsset = lstSub.Assets.OrderBy(Function(itm) itm.Order3).LastOrDefault
            If lstAsset Is Nothing Then Return lstSub.Order3 + 1
            Return lstAsset.Order3 + 1
        End If
    End Function

#End Region

    ''' <summary>
    ''' Compares parents with Object.Equals, so two nodes whose ParentNode is Nothing for both count
    ''' as siblings. A null node throws.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Function SameParent(sourceNode As TreeNode, destinationNode As TreeNode) As Boolean
        Return Equals(sourceNode.ParentNode, destinationNode.ParentNode)
    End Function
    ''' <summary>
    ''' Siblings may always trade places, and an asset or subasset may go into a group or subgroup
    ''' it is not already in. Any other drop needs both nodes to have the same NodeType. Example: an
    ''' asset dropped on an asset under another group is allowed, while an asset dropped on its own
    ''' group is refused.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Function CanDragAndDrop(sourceNode As TreeNode, destinationNode As TreeNode) As Boolean
        If destinationNode Is Nothing OrElse sourceNode Is Nothing Then Return False
        'Node ist bereits als (Kind) Node im ParentNode hinterlegt
        If sourceNode.SameParent(destinationNode) Then Return True
        'Nodes liegen nicht auf der selben Ebene
        If (destinationNode.NodeType = NodeType.Group Or destinationNode.NodeType = NodeType.SubGroup) AndAlso (sourceNode.NodeType = NodeType.Asset Or sourceNode.NodeType = NodeType.SubAsset) Then Return sourceNode.ParentGroupKey <> destinationNode.Key
        Return sourceNode.NodeType = destinationNode.NodeType
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' literal of the statements
    ''' below. Nothing stays Nothing, which String.Format writes as an empty value.
    ''' </summary>
    Private Function EscapeSqlValue(value As String) As String
        If value Is Nothing Then Return Nothing
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Writes newParentKey into the parent column of the tree type (astr_vat_1, _2 or _3) for the
    ''' row whose astr_key is the node's key. A tree type other than Group, Location or OrgUnit
    ''' builds no statement and changes nothing.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Sub UpdateParentKey(sourceNode As TreeNode, newParentKey As String, Optional TreeType As TreeType = TreeType.None)
        Dim sql As String = ""
        Select Case TreeType
            Case TreeType.Group
                sql = String.Format("UPDATE [anl_str] SET [astr_vat_1] = '{0}' WHERE [astr_key] = '{1}'", EscapeSqlValue(newParentKey), EscapeSqlValue(sourceNode.Key))
            Case TreeType.Location
                sql = String.Format("UPDATE [anl_str] SET [astr_vat_2] = '{0}' WHERE [astr_key] = '{1}'", EscapeSqlValue(newParentKey), EscapeSqlValue(sourceNode.Key))
            Case TreeType.OrgUnit
                sql = String.Format("UPDATE [anl_str] SET [astr_vat_3] = '{0}' WHERE [astr_key] = '{1}'", EscapeSqlValue(newParentKey), EscapeSqlValue(sourceNode.Key))
        End Select
        If Not String.IsNullOrEmpty(sql) Then AnlDataSet.GetInstance.ExecuteScalar(sql)
    End Sub

    ''' <summary>
    ''' Sets the asset's main and sub grouping columns for the tree type (astr_gnr/astr_gnr2,
    ''' astr_sta/astr_substa or astr_org/astr_suborg) with two single-row updates, main first. With
    ''' no matching tree type neither update runs.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Sub UpdateGrouping(sourceNode As TreeNode, Grouping As String, SubGrouping As String, TreeType As TreeType)
        Dim sql As String = ""
        Dim sqlSub As String = ""
        Select Case TreeType
            Case TreeType.Group
                sql = String.Format("UPDATE [anl_str] SET [astr_gnr] = '{0}' WHERE [astr_key] = '{1}'", EscapeSqlValue(Grouping), EscapeSqlValue(sourceNode.Key))
                sqlSub = String.Format("UPDATE [anl_str] SET [astr_gnr2] = '{0}' WHERE [astr_key] = '{1}'", EscapeSqlValue(SubGrouping), EscapeSqlValue(sourceNode.Key))
            Case TreeType.Location
                sql = String.Format("UPDATE [anl_str] SET [astr_sta] = '{0}' WHERE [astr_key] = '{1}'", EscapeSqlValue(Grouping), EscapeSqlValue(sourceNode.Key))
                sqlSub = String.Format("UPDATE [anl_str] SET [astr_substa] = '{0}' WHERE [astr_key] = '{1}'", EscapeSqlValue(SubGrouping), EscapeSqlValue(sourceNode.Key))
            Case TreeType.OrgUnit
                sql = String.Format("UPDATE [anl_str] SET [astr_org] = '{0}' WHERE [astr_key] = '{1}'", EscapeSqlValue(Grouping), EscapeSqlValue(sourceNode.Key))
                sqlSub = String.Format("UPDATE [anl_str] SET [astr_suborg] = '{0}' WHERE [astr_key] = '{1}'", EscapeSqlValue(SubGrouping), EscapeSqlValue(sourceNode.Key))
        End Select
        If Not String.IsNullOrEmpty(sql) Then
            AnlDataSet.GetInstance.ExecuteScalar(sql)
            AnlDataSet.GetInstance.ExecuteScalar(sqlSub)
        End If
    End Sub

    ''' <summary>
    ''' Copies destinationNode's grouping and subgrouping keys for the tree type onto sourceNode's
    ''' row, using the same columns and order as the string overload.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Sub UpdateGrouping(sourceNode As TreeNode, destinationNode As TreeNode, TreeType As TreeType)
        Dim sql As String = ""
        Dim sqlSub As String = ""
        Select Case TreeType
            Case TreeType.Group
                sql = String.Format("UPDATE [anl_str] SET [astr_gnr] = '{0}' WHERE [astr_key] = '{1}'", EscapeSqlValue(destinationNode.GroupKey), EscapeSqlValue(sourceNode.Key))
                sqlSub = String.Format("UPDATE [anl_str] SET [astr_gnr2] = '{0}' WHERE [astr_key] = '{1}'", EscapeSqlValue(destinationNode.SubGroupKey), EscapeSqlValue(sourceNode.Key))
            Case TreeType.Location
                sql = String.Format("UPDATE [anl_str] SET [astr_sta] = '{0}' WHERE [astr_key] = '{1}'", EscapeSqlValue(destinationNode.PlaceKey), EscapeSqlValue(sourceNode.Key))
                sqlSub = String.Format("UPDATE [anl_str] SET [astr_substa] = '{0}' WHERE [astr_key] = '{1}'", EscapeSqlValue(destinationNode.SubPlaceKey), EscapeSqlValue(sourceNode.Key))
            Case TreeType.OrgUnit
                sql = String.Format("UPDATE [anl_str] SET [astr_org] = '{0}' WHERE [astr_key] = '{1}'", EscapeSqlValue(destinationNode.OrgUnitKey), EscapeSqlValue(sourceNode.Key))
                sqlSub = String.Format("UPDATE [anl_str] SET [astr_suborg] = '{0}' WHERE [astr_key] = '{1}'", EscapeSqlValue(destinationNode.SubOrgUnitKey), EscapeSqlValue(sourceNode.Key))
        End Select
        If Not String.IsNullOrEmpty(sql) Then
            AnlDataSet.GetInstance.ExecuteScalar(sql)
            AnlDataSet.GetInstance.ExecuteScalar(sqlSub)
        End If
    End Sub

    ''' <summary>
    ''' Reads GrpOrder1, LocOrder2 or OrgOrder3 from both nodes, according to the client's tree
    ''' type, and passes the pair to UpdateNodesSortNr so the source takes the destination's place.
    ''' With lastChildInsert the target is one past the destination: destination 3 gives target 4,
    ''' so the node lands after it. A null client returns at once. A tree type outside the three
    ''' leaves both numbers at 0, and UpdateNodesSortNr then exits.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Sub InsertAtSpecificPosition(sourceNode As TreeNode, destinationNode As TreeNode, Client As Client, Optional lastChildInsert As Boolean = False)
        Dim sourceOldSortNr As Integer
        Dim destinationNodeSortNr As Integer
        If Client Is Nothing Then Return
        Select Case Client.TreeType
            Case TreeType.Group
                sourceOldSortNr = sourceNode.GrpOrder1
                destinationNodeSortNr = destinationNode.GrpOrder1

            Case TreeType.Location
                sourceOldSortNr = sourceNode.LocOrder2
                destinationNodeSortNr = destinationNode.LocOrder2

            Case TreeType.OrgUnit
                sourceOldSortNr = sourceNode.OrgOrder3
                destinationNodeSortNr = destinationNode.OrgOrder3

        End Select


        If lastChildInsert Then
            destinationNodeSortNr += 1          'neuer Nachfolger
        End If

        UpdateNodesSortNr(destinationNodeSortNr, sourceOldSortNr, Client, sourceNode.Key)

    End Sub

    ''' <summary>
    ''' The tree view's drop of a node onto another. An asset dropped onto a group or subgroup moves
    ''' into it; any other node dropped onto a sibling takes its place; dropped onto a node of its
    ''' type elsewhere it moves to that node's parent and takes its place. The assets below a moved
    ''' node take its grouping along. Returns the key of the node's parent after the drop, or
    ''' Nothing for a drop that CanDragAndDrop refuses, which changes nothing.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Function DropOnto(sourceNode As TreeNode, destinationNode As TreeNode, Client As Client) As String
        If Not sourceNode.CanDragAndDrop(destinationNode) Then Return Nothing
        ' Tested on TvType, while CanDragAndDrop tests NodeType. Only an asset landing on a group
        ' node moves into it rather than beside it.
        Dim intoGroup = destinationNode.TvType = AssetType.Group AndAlso sourceNode.TvType = AssetType.Asset
        ' Current parent, kept as the return value when the node only changes place among its
        ' siblings.
        Dim parentKey = sourceNode.ParentNode.Key
        ' A reorder among siblings needs no key or grouping change, only new sort numbers.
        If sourceNode.SameParent(destinationNode) AndAlso Not intoGroup Then
            sourceNode.InsertAtSpecificPosition(destinationNode, Client)
        Else
            ' Moving into a group makes that group the parent; otherwise the destination's parent
            ' becomes the parent.
            parentKey = If(intoGroup, destinationNode.Key, destinationNode.ParentNode.Key)
            Dim grouping, subGrouping As String
            If intoGroup Then
                ' A group directly under the client is a main grouping with no subgroup, while a
                ' deeper group is a subgroup whose parent is the main grouping. Example: group G
                ' under the client gives G and an empty subgrouping; subgroup S under G gives G
                ' and S.
                Dim top = destinationNode.ParentNode Is Client
                grouping = If(top, parentKey, destinationNode.ParentNode.Key)
                subGrouping = If(top, "", parentKey)
            ElseIf sourceNode.TvType = AssetType.Asset Then
                ' An asset dropped beside another asset takes that asset's keys. Indexing by
                ' TreeType minus one picks the group, location or org unit key, which requires
                ' Group, Location and OrgUnit to be 1, 2 and 3.
                grouping = {destinationNode.GroupKey, destinationNode.PlaceKey, destinationNode.OrgUnitKey}(Client.TreeType - 1)
                subGrouping = {destinationNode.SubGroupKey, destinationNode.SubPlaceKey, destinationNode.SubOrgUnitKey}(Client.TreeType - 1)
            Else
                ' A subgroup, sublocation or sub org unit: its assets' main grouping is its new parent.
                grouping = parentKey
                subGrouping = sourceNode.Key
            End If
            ' The parent key is written before the reorder, and the descendants are regrouped
            ' last, after the node's own row.
            sourceNode.UpdateParentKey(parentKey, Client.TreeType)
            If sourceNode.TvType = AssetType.Asset Then sourceNode.UpdateGrouping(grouping, subGrouping, Client.TreeType)
            ' Moving into a group keeps the node's sort number; a drop beside a node takes that
            ' node's place.
            If Not intoGroup Then sourceNode.InsertAtSpecificPosition(destinationNode, Client)
            UpdateChildrenGrouping(sourceNode, grouping, subGrouping, Client.TreeType)
        End If
        ' Renumbers the whole client 1 to n in the order the reload returns after the updates
        ' above, then reloads the client's nodes so the tree shows the new state.
        Client.NewCountForSortNbr()
        Client.LoadNodes(True)
        Return parentKey
    End Function

    ''' <summary>
    ''' Loads node's children and gives each asset among them, at any depth, the new grouping. The
    ''' recursion descends into every child, not only non-assets, so nested assets are reached too.
    ''' A child that is not a TreeNode fails the For Each cast.
    ''' </summary>
    Private Sub UpdateChildrenGrouping(node As ITreeNode, Grouping As String, SubGrouping As String, TreeType As TreeType)
        node.LoadNodes(False)
        For Each child As TreeNode In node.Nodes
            If child.TvType = AssetType.Asset Then child.UpdateGrouping(Grouping, SubGrouping, TreeType)
            UpdateChildrenGrouping(child, Grouping, SubGrouping, TreeType)
        Next
    End Sub

    ''' <summary>
    ''' Moves the row with replacedKey to newPos in the tree type's sort column and shifts the rows
    ''' in between, limited to the current client number. newPos below oldPos is a move up; equal or
    ''' above is handled as a move down. Oracle moves up are done row by row here, while the other
    ''' cases run a single resource statement chosen by direction and database type. Unknown tree
    ''' types exit without a change.
    ''' </summary>
    Private Sub UpdateNodesSortNr(newPos As Integer, oldPos As Integer, Client As Client, replacedKey As String)
        Dim sortNrColName As String = ""
        'Determine current sort nr column name
        Select Case Client.TreeType
            Case TreeType.Group
                sortNrColName = "[astr_sort]"                        'Group
            Case TreeType.Location
                sortNrColName = "[astr_sort2]"                       'Location
            Case TreeType.OrgUnit
                sortNrColName = "[astr_sort3]"                       'OrgUnit
            Case Else
                Exit Sub
        End Select

        Dim sql As String = ""

        If newPos < oldPos Then
            'Source Node is moving up 
            If Client.Manager.DatabaseType = DatabaseType.Oracle Then
                ' The node takes newPos first; then each other row of the client with a sort
                ' number from newPos to oldPos, in ascending order, gets the next number. Example:
                ' a node moved from 7 to 3 gets 3, and the rows at 3, 4, 5 and 6 become 4, 5, 6
                ' and 7. The node is excluded by key so it is not shifted again.
                UpdateSortNr(newPos, sortNrColName, replacedKey)
                Dim sqlSw As String = String.Format("SELECT DISTINCT [astr_key] AS [Key],{0} FROM [anl_str]
				WHERE {1}>={2}  AND {3}<={4} AND [astr_man]={5} AND [astr_key] <> '{6}' ORDER BY {7} ",
                    sortNrColName, sortNrColName, newPos, sortNrColName, oldPos, AnlDataSet.GetInstance.ClientNumber, EscapeSqlValue(replacedKey), sortNrColName)
                Dim dtSw As New DataTable
                dtSw.Columns.Add("Key")
                ' The result table is read by position, with the key in column 0.
                dtSw = AnlDataSet.GetInstance.LoadFromTable(dtSw, sqlSw)
                For Each row As DataRow In dtSw.Rows
                    newPos += 1
                    UpdateSortNr(newPos, sortNrColName, CStr(row(0)))
                Next

            Else

                sql = String.Format(My.Resources.ApiSqlStrings.UpdateSrtNbr, newPos, sortNrColName, oldPos, AnlDataSet.GetInstance.ClientNumber, EscapeSqlValue(replacedKey))

            End If
        Else
            'Source Node is moving down
            If Client.Manager.DatabaseType = DatabaseType.Oracle Then

                sql = String.Format(My.Resources.ApiSqlStrings.UpdateSrtNbrV2Any, newPos, sortNrColName, oldPos, AnlDataSet.GetInstance.ClientNumber, EscapeSqlValue(replacedKey))

            Else
                sql = String.Format(My.Resources.ApiSqlStrings.UpdateSrtNbrV2, newPos, sortNrColName, oldPos, AnlDataSet.GetInstance.ClientNumber, EscapeSqlValue(replacedKey))
            End If
        End If

        ' Only the non-Oracle move up and both move-down branches leave a statement here; the
        ' Oracle move up has already written its rows.
        If Not String.IsNullOrWhiteSpace(sql) Then AnlDataSet.GetInstance.ExecuteScalar(sql)
    End Sub

    ''' <summary>
    ''' Sets one row's sort number. The column name goes in unescaped and comes only from the fixed
    ''' names chosen in UpdateNodesSortNr.
    ''' </summary>
    Private Sub UpdateSortNr(newSortNr As Integer, columnName As String, key As String)
        Dim sql As String = String.Format("UPDATE [anl_str] SET {0} = {1} WHERE [astr_key] = '{2}'", columnName, newSortNr, EscapeSqlValue(key))
        AnlDataSet.GetInstance.ExecuteScalar(sql)
    End Sub

    ''' <summary>
    ''' Runs the corrector statement for the database type with the client id and the given sort
    ''' column. Returns False without touching the database for a blank column or a null client;
    ''' otherwise returns True once the statement has run.
    ''' </summary>
    Friend Function SrtNbrCorrector(SrtNbrCol As String, Client As Client) As Boolean
        If String.IsNullOrWhiteSpace(SrtNbrCol) OrElse Client Is Nothing Then Return False
        If Client.Manager.DatabaseType = DatabaseType.Oracle Then
            AnlDataSet.GetInstance.ExecuteScalar(String.Format(My.Resources.ApiSqlStrings.SrtNbrCorrectorAny, Client.Id, SrtNbrCol))
        Else
            AnlDataSet.GetInstance.ExecuteScalar(String.Format(My.Resources.ApiSqlStrings.SrtNbrCorrector, Client.Id, SrtNbrCol))
        End If
        Return True
    End Function

    ''' <summary>
    ''' Renumbers the client's nodes 1 to n in OneNodeList order. When newPbAssetSortNr is given,
    ''' the asset still carrying SortNr 0 gets that number and is moved right after the asset
    ''' numbered one less. Example: with 5, the new asset goes after asset 4 and follows it directly
    ''' once renumbered. Without realodOneNodeList the list in memory is used as it stands.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Sub NewCountForSortNbr(client As Client, Optional newPbAssetSortNr As Integer = -1, Optional realodOneNodeList As Boolean = True)
        If client Is Nothing Then Throw New ArgumentNullException(NameOf(client))
        If _sortingInProgress Then Return
        _sortingInProgress = True
        Try
            If realodOneNodeList Then
                LoadOneNodeList(client)
            End If

            If newPbAssetSortNr <> -1 Then
                ' Both lookups run before the new asset's number changes. If no predecessor
                ' exists, the asset keeps its list position and only its SortNr is set; with no
                ' asset at 0, nothing moves.
                Dim OneNodeOfSortNrMinusOne = OneNodeList.Where(Function(itm) itm.TvType = AssetType.Asset AndAlso itm.SortNr = newPbAssetSortNr - 1).FirstOrDefault
                Dim AssetToMove = OneNodeList.Where(Function(itm) itm.TvType = AssetType.Asset AndAlso itm.SortNr = 0).FirstOrDefault
                If AssetToMove IsNot Nothing Then AssetToMove.SortNr = newPbAssetSortNr
                If OneNodeOfSortNrMinusOne IsNot Nothing Then
                    OneNodeList.Remove(AssetToMove)
                    InsertAfterNode(AssetToMove, OneNodeOfSortNrMinusOne)
                End If
            End If

            ' Numbering follows list position, so positions 1 to n are handed out whatever the old
            ' values were.
            Dim nmbr As Integer = 0
            For Each item In OneNodeList
                nmbr += 1
                item.UpdateSortNr(nmbr)
            Next
        Finally
            ' Reset in Finally so a failed renumbering does not block later calls.
            _sortingInProgress = False
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the client only when any node has SortNr 0 or the loaded order does not run 1, 2,
    ''' 3 and on without gaps. Example: 1, 2, 4 differs at the third node and triggers a
    ''' renumbering, while an empty list needs none.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Public Sub CheckSortNr(client As Client)
        If client Is Nothing Then Throw New ArgumentNullException(NameOf(client))
        LoadOneNodeList(client)
        If OneNodeList.Where(Function(itm) itm.SortNr = 0).Count > 0 Then
            LoadOneNodeList(client, True)
            NewCountForSortNbr(client)
            Return
        End If

        Dim needsRenumber As Boolean
        Dim counter As Integer
        ' needsRenumber becomes True at the first node whose SortNr differs from its 1-based position. Only
        ' then is the list reloaded and renumbered.
        For Each item In OneNodeList
            counter += 1
            If item.SortNr <> counter Then
                needsRenumber = True
                Exit For
            End If
        Next
        If Not needsRenumber Then Return
        LoadOneNodeList(client, True)
        NewCountForSortNbr(client)
    End Sub

    ''' <summary>
    ''' Maps the tree type to the Assets statement that reads its largest order value. Other tree
    ''' types return -1 without touching the database.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Friend Function GetMaxOrder(treeType As TreeType) As Integer
        Select Case treeType
            Case TreeType.Group
                Return GetMaxOrder("Assets", "GetMaxOrder1")
            Case TreeType.Location
                Return GetMaxOrder("Assets", "GetMaxOrder2")
            Case TreeType.OrgUnit
                Return GetMaxOrder("Assets", "GetMaxOrder3")
            Case Else
                Return -1
        End Select
    End Function
    ''' <summary>
    ''' Runs a named statement from the data set and returns its scalar as Integer. Requires a
    ''' connection string, a client number above 0 and a non-blank statement, each failing with
    ''' InvalidOperationException. A null or DBNull result gives 0.
    ''' </summary>
    Private Function GetMaxOrder(tableName As String, sqlName As String) As Integer

        Dim Manager As AnlDataSet = AnlDataSet.GetInstance

        If String.IsNullOrWhiteSpace(Manager.ConnectionString) Then
            Throw New InvalidOperationException("Kein Connectionstring gesetzt. (AssetsTreeExtensions.GetMaxOrder)")
        End If

        If Manager.ClientNumber <= 0 Then
            Throw New InvalidOperationException("Kein Mandant gesetzt. (AssetsTreeExtensions.GetMaxOrder)")
        End If

        Dim sql As String = Manager.GetSqlStatement(tableName, sqlName)
        If String.IsNullOrWhiteSpace(sql) Then
            Throw New InvalidOperationException("Sql Statement nicht gefunden. (AssetsTreeExtensions.GetMaxOrder)")
        End If

        Dim res = Manager.ExecuteScalar(sql)
        If res Is Nothing OrElse Equals(res, DBNull.Value) Then Return 0
        Return CInt(res)
    End Function

    ''' <summary>
    ''' Refreshes HasChildren on every group of the collection and saves them together. Change
    ''' events are switched off during the update and restored to their previous setting afterwards,
    ''' so the flag changes raise no events.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Friend Sub UpdateHasChildren(grps As Groups)
        If grps Is Nothing OrElse grps.Count = 0 Then Return
        Dim rc As Boolean = grps.RaiseChangeEvents
        grps.RaiseChangeEvents = False
        UpdateChildrenGrp(grps)
        grps.Save(False)
        grps.RaiseChangeEvents = rc
    End Sub
    ''' <summary>
    ''' HasChildren is True when the group has any asset or subgroup; the group is then saved with
    ''' events suppressed, as in the collection form.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Friend Sub UpdateHasChildren(grp As Group)
        If grp Is Nothing Then Return
        Dim rc As Boolean = grp.RaiseChangeEvents
        grp.RaiseChangeEvents = False

        If grp.Assets.Count > 0 OrElse grp.SubGroups.Count > 0 Then grp.HasChildren = True Else grp.HasChildren = False

        grp.Save(False)
        grp.RaiseChangeEvents = rc
    End Sub
    ''' <summary>
    ''' Only sets the flags; saving is left to the caller.
    ''' </summary>
    Private Sub UpdateChildrenGrp(grps As Groups)
        If grps Is Nothing OrElse grps.Count = 0 Then Return
        For Each grp In grps
            If grp.Assets.Count > 0 OrElse grp.SubGroups.Count > 0 Then grp.HasChildren = True Else grp.HasChildren = False
        Next
    End Sub

    ''' <summary>
    ''' Location form of the collection update, counting assets and sublocations.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Friend Sub UpdateHasChildren(locations As Locations)
        If locations Is Nothing OrElse locations.Count = 0 Then Return
        Dim rc As Boolean = locations.RaiseChangeEvents
        locations.RaiseChangeEvents = False
        UpdateChildrenLocations(locations)
        locations.Save(False)
        locations.RaiseChangeEvents = rc
    End Sub
    ''' <summary>
    ''' Single-location form, with the same event suppression and save.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Friend Sub UpdateHasChildren(location As Location)
        If location Is Nothing Then Return
        Dim rc As Boolean = location.RaiseChangeEvents
        location.RaiseChangeEvents = False

        If location.Assets.Count > 0 OrElse location.SubLocations.Count > 0 Then location.HasChildren = True Else location.HasChildren = False

        location.Save(False)
        location.RaiseChangeEvents = rc
    End Sub
    ''' <summary>
    ''' Only sets the flags; the collection form of UpdateHasChildren saves them.
    ''' </summary>
    Private Sub UpdateChildrenLocations(locations As Locations)
        If locations Is Nothing OrElse locations.Count = 0 Then Return
        For Each location In locations
            If location.Assets.Count > 0 OrElse location.SubLocations.Count > 0 Then location.HasChildren = True Else location.HasChildren = False
        Next
    End Sub

    ''' <summary>
    ''' Org unit form of the collection update, counting assets and sub org units.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Friend Sub UpdateHasChildren(orgUnits As OrganizationalUnits)
        If orgUnits Is Nothing OrElse orgUnits.Count = 0 Then Return
        Dim rc As Boolean = orgUnits.RaiseChangeEvents
        orgUnits.RaiseChangeEvents = False
        UpdateChildrenOrgUnits(orgUnits)
        orgUnits.Save(False)
        orgUnits.RaiseChangeEvents = rc
    End Sub
    ''' <summary>
    ''' Single org unit form, with the same event suppression and save.
    ''' </summary>
    <Runtime.CompilerServices.Extension>
    Friend Sub UpdateHasChildren(orgUnit As OrganizationalUnit)
        If orgUnit Is Nothing Then Return
        Dim rc As Boolean = orgUnit.RaiseChangeEvents
        orgUnit.RaiseChangeEvents = False

        If orgUnit.Assets.Count > 0 OrElse orgUnit.SubOrganizationalUnits.Count > 0 Then orgUnit.HasChildren = True Else orgUnit.HasChildren = False

        orgUnit.Save(False)
        orgUnit.RaiseChangeEvents = rc
    End Sub

    ''' <summary>
    ''' Only sets the flags; the collection form of UpdateHasChildren saves them.
    ''' </summary>
    Private Sub UpdateChildrenOrgUnits(orgUnits As OrganizationalUnits)
        If orgUnits Is Nothing OrElse orgUnits.Count = 0 Then Return
        For Each orgUnit In orgUnits
            If orgUnit.Assets.Count > 0 OrElse orgUnit.SubOrganizationalUnits.Count > 0 Then orgUnit.HasChildren = True Else orgUnit.HasChildren = False
        Next
    End Sub


End Module
