Imports Ixtelix.Columna.Api
Imports Xunit

''' <summary>
''' The asset tree, node moves and re-sorting, search and filter, on
''' rows made through the Api's collections.
''' </summary>
Public Class TreeTests

    ''' <summary>
    ''' The shared tree of SeedTree, the Stapler with more searchable values, opened as the tree view
    ''' does.
    ''' </summary>
    Private Shared Function Seed(treeType As TreeType) As Application
        ' Seed sets extra values on one asset so that every search field in
        ' SearchStepsThroughTheHitsOfEachFieldForwardAndBack has a hit on the same node.
        Dim app = SeedTree()
        Dim a = app.Assets.FindByName("O'Brien's Stapler")
        a.MarketValue = 9100
        a.InsuranceValue = 16000
        a.PolicyNumber = "POL-77"
        a.SerialNumber = "SN-4711"
        a.UserDefined = "Lager Nord"
        ' The values must be saved before the tree is loaded from the store.
        Assert.True(app.Assets.Save())
        app.FilterHelper = New SearchAndFilterHelper(app)
        ' The tree type is set before CheckSortNr, so the numbers are checked in the order of the
        ' tree the test opens.
        app.SelectedClient.TreeType = treeType
        app.SelectedClient.CheckSortNr()
        Return app
    End Function

    ''' <summary>The node with the given display name, loading collapsed nodes on the way.</summary>
    Private Shared Function Node(parent As ITreeNode, name As String) As TreeNode
        ' The search is depth first over a copy of the children. Each child gets LoadNodes(False)
        ' before it is compared, so a collapsed child's placeholder is replaced by real nodes
        ' before the recursion walks into it.
        For Each n In parent.Nodes.ToList()
            n.LoadNodes(False)
            If n.DisplayName = name Then Return n
            Dim found = Node(n, name)
            If found IsNot Nothing Then Return found
        Next
        ' Nothing means no node in the subtree has the name; several tests assert a node's absence
        ' this way.
        Return Nothing
    End Function

    Private Shared Function Names(parent As ITreeNode) As String
        ' Only direct children are listed, as DisplayName:SortNr joined with ", ", for example
        ' "Maschinen:1, Fahrzeuge:5".
        Return String.Join(", ", parent.Nodes.Select(Function(n) $"{n.DisplayName}:{n.SortNr}"))
    End Function

    <Fact>
    Public Sub TheGroupTreeLoadsChildrenOnlyWhenANodeIsExpanded()
        Dim app = Seed(TreeType.Group)
        Dim client = app.SelectedClient
        ' Sort numbers run over the whole tree in preorder: Maschinen 1, Drehbänke 2, Drehbank X
        ' 3, Fräse Y 4, Fahrzeuge 5, then its three assets 6 to 8. That is why the second top node
        ' has 5.
        Assert.Equal("Maschinen:1, Fahrzeuge:5", Names(client))
        Dim maschinen = client.Nodes(0)
        Assert.Equal(NodeType.Group, maschinen.NodeType)
        ' The child count is known while the node is still collapsed.
        Assert.Equal(2, maschinen.ChildernCount)
        ' Collapsed: only the placeholder, until the node is expanded.
        Assert.Equal(-1, maschinen.Nodes.Single().TvType)
        ' Setting IsExpanded is what loads the real children in place of the placeholder.
        maschinen.IsExpanded = True
        Assert.Equal("Drehbänke:2, Fräse Y:4", Names(maschinen))
        Dim dreh = maschinen.Nodes(0)
        Assert.Equal(NodeType.SubGroup, dreh.NodeType)
        dreh.IsExpanded = True
        Assert.Equal(NodeType.Asset, dreh.Nodes.Single().NodeType)
        Assert.Equal("INV-003", dreh.Nodes.Single().InventoryNumber)
        ' The expanded state is stored with the group.
        app.Groups.Requery()
        Assert.True(app.Groups.FindByName("Maschinen").Expanded)
        ' Cancelling an edited asset node takes back its edits, also where the stored record was
        ' expanded meanwhile (by the asset's node in another tree).
        Dim drehbank = dreh.Nodes.Single()
        ' The stored record is changed behind the node's back before the edit, so CancelNode has
        ' to undo the edits on a record that differs from the one the node loaded.
        app.Assets.FindByKey(drehbank.Key).Expanded = True
        drehbank.GrpOrder1 = 99
        drehbank.InventoryNumber = "INV-999"
        drehbank.CancelNode()
        Assert.Equal("INV-003", drehbank.InventoryNumber)
        ' After the cancel, the inventory number is unchanged in both the node and the requeried
        ' store.
        app.Assets.Requery()
        Assert.Equal("INV-003", app.Assets.FindByKey(drehbank.Key).InventoryNumber)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub LocationAndOrgUnitTreesHangTheSameAssetsUnderTheirPlaces()
        Dim app = Seed(TreeType.Location)
        Dim client = app.SelectedClient
        Assert.Equal("Halle A, Halle B", String.Join(", ", client.Nodes.Select(Function(n) n.DisplayName)))
        Assert.Equal(NodeType.SubLocation, Node(client, "Raum 1").NodeType)
        ' The location tree hangs the same asset under its sub location and keeps its group tree
        ' number 3.
        Assert.Equal("Drehbank X:3", Names(Node(client, "Raum 1")))
        ' Loading the nodes corrects the location sort numbers into tree order.
        Assert.Equal("Lieferwagen:6, O'Brien's Stapler:7, Anhänger:8", Names(Node(client, "Halle B")))
        ' Changing TreeType reloads the client's top nodes, which are now org units.
        client.TreeType = TreeType.OrgUnit
        Assert.Equal(NodeType.OrgUnit, client.Nodes(0).NodeType)
        Assert.Equal("Drehbank X, Fräse Y", String.Join(", ", Node(client, "Produktion").Nodes.Select(Function(n) n.DisplayName)))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub HidingRetiredAssetsReloadsTheTreeWithoutIconTwentyFive()
        Dim app = Seed(TreeType.Group)
        Dim client = app.SelectedClient
        Assert.Equal(3, Node(client, "Fahrzeuge").ChildernCount)
        client.HideRetiredAssets = True
        ' The Fahrzeuge node is looked up again because setting HideRetiredAssets reloads the
        ' tree.
        Dim fahrzeuge = Node(client, "Fahrzeuge")
        Assert.Equal(2, fahrzeuge.ChildernCount)
        Assert.Null(Node(fahrzeuge, "Lieferwagen"))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub TheStoredTreeSortSetsSortValuesAndTheSearchOrder()
        Dim app = Seed(TreeType.Group)
        Dim refreshed = 0
        ' Each UpdateTreeSort call raises RefreshTree exactly once, which the count of 4 at the
        ' end checks.
        AddHandler app.PropertyChanged, Sub(s, e) If e.PropertyName = "RefreshTree" Then refreshed += 1
        Dim f = app.FilterHelper
        For Each mode In {"Sorted", "Sorted nach Anlagenstatus", "Sorted-Inventar", ""}
            ' The stored property value chooses the sort. The empty string falls to Case Else and
            ' means manual order.
            app.AnlProperties.SetPropertyValue("GruppenTVSort", mode, app.ClientNumber, app.BusinessYearNr)
            app.UpdateTreeSort()
            ' The node is fetched again in each pass because the tree is rebuilt for the new sort.
            Dim stapler = Node(app.SelectedClient, "O'Brien's Stapler")
            ' The request is cleared before "e" is set, so each pass starts its hits from a new
            ' search instead of going on from the previous pass's position.
            f.SearchRequest = ""
            f.SearchRequest = "e"
            ' Five FindNextAsset calls list the hits in the tree order of the current sort. In
            ' manual order that is sort numbers 3, 4, 6, 7 and 8.
            Dim hits = String.Join(", ", From i In Enumerable.Range(0, 5) Select f.FindNextAsset().DisplayName)
            Select Case mode
                Case "Sorted"
                    Assert.Equal(TreeSortValue.Alphabetical, app.TreeSort)
                    ' SortValue holds whatever the mode sorts by: the name, the status, the
                    ' inventory number, or the sort number 7 in manual mode.
                    Assert.Equal("O'Brien's Stapler", stapler.SortValue)
                    Assert.Equal("Anhänger, Lieferwagen, O'Brien's Stapler, Fräse Y, Drehbank X", hits)
                Case "Sorted nach Anlagenstatus"
                    Assert.Equal(TreeSortValue.AssetStatus, app.TreeSort)
                    Assert.Equal(AssetStatus.DepreciationNotificationPlan, stapler.SortValue)
                    Assert.Equal("Anhänger, O'Brien's Stapler, Lieferwagen, Fräse Y, Drehbank X", hits)
                Case "Sorted-Inventar"
                    Assert.Equal(TreeSortValue.InventoryNr, app.TreeSort)
                    Assert.Equal("INV-004", stapler.SortValue)
                    Assert.Equal("Lieferwagen, O'Brien's Stapler, Anhänger, Fräse Y, Drehbank X", hits)
                Case Else
                    Assert.Equal(TreeSortValue.Manually, app.TreeSort)
                    Assert.Equal(7, stapler.SortValue)
                    Assert.Equal("Drehbank X, Fräse Y, Lieferwagen, O'Brien's Stapler, Anhänger", hits)
            End Select
        Next
        Assert.Equal(4, refreshed)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub AnAssetDroppedOnAnotherGroupMovesUnderIt()
        Dim app = Seed(TreeType.Group)
        Dim client = app.SelectedClient
        Dim fahrzeuge = Node(client, "Fahrzeuge")
        ' DropOnto returns the key of the new parent. The asset comes first among Fahrzeuge's
        ' children with number 5, and the others keep 6 to 8.
        Assert.Equal(fahrzeuge.Key, Node(client, "Fräse Y").DropOnto(fahrzeuge, client))
        Assert.Equal("Drehbänke:2", Names(Node(client, "Maschinen")))
        Assert.Equal("Fräse Y:5, Lieferwagen:6, O'Brien's Stapler:7, Anhänger:8", Names(Node(client, "Fahrzeuge")))
        app.Assets.Requery()
        Dim asset = app.Assets.FindByName("Fräse Y")
        ' Group key and parent group key both become Fahrzeuge, and the sub group key is emptied
        ' because the target has no sub group.
        Assert.Equal(fahrzeuge.Key, asset.GroupKey)
        Assert.Equal(fahrzeuge.Key, asset.ParentGroupKey)
        Assert.Equal("", asset.SubGroupKey)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub AnAssetDroppedOnAnAssetElsewhereMovesToItsLocation()
        Dim app = Seed(TreeType.Location)
        Dim client = app.SelectedClient
        Dim anhaenger = Node(client, "Anhänger")
        ' Dropped on an asset in another location, the node joins that asset's parent, and the
        ' returned key is the parent's. Fräse Y (4) leaves its old place, so the following numbers
        ' close up by one: Lieferwagen goes from 6 to 5, and Fräse Y ends last with 8.
        Assert.Equal(anhaenger.ParentNode.Key, Node(client, "Fräse Y").DropOnto(anhaenger, client))
        Assert.Equal("Lieferwagen:5, O'Brien's Stapler:6, Anhänger:7, Fräse Y:8", Names(Node(client, "Halle B")))
        app.Assets.Requery()
        Assert.Equal(anhaenger.ParentNode.Key, app.Assets.FindByName("Fräse Y").PlaceKey)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub CanDragAndDropRefusesTheOwnGroupAndOtherNodeTypes()
        Dim app = Seed(TreeType.Group)
        Dim client = app.SelectedClient
        Dim fraese = Node(client, "Fräse Y")
        ' Refused drops: an asset onto its own group, a group onto an asset, and onto no node at
        ' all.
        Assert.False(fraese.CanDragAndDrop(Node(client, "Maschinen")))
        Assert.False(Node(client, "Fahrzeuge").CanDragAndDrop(fraese))
        Assert.False(fraese.CanDragAndDrop(Nothing))
        ' A sibling is always a drop target: the node is re-sorted within its parent.
        Assert.True(fraese.CanDragAndDrop(Node(client, "Drehbänke")))
        client.TreeType = TreeType.Location
        ' In the location tree, the asset may not be dropped onto that top location.
        Assert.False(Node(client, "Fräse Y").CanDragAndDrop(Node(client, "Halle B")))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub ANodeDroppedOnASiblingTakesItsPlace()
        Dim app = Seed(TreeType.Group)
        Dim client = app.SelectedClient
        Dim fahrzeuge = Node(client, "Fahrzeuge")
        Assert.Equal("Lieferwagen:6, O'Brien's Stapler:7, Anhänger:8", Names(fahrzeuge))
        ' Up: Anhänger takes Lieferwagen's place, the nodes between move down one.
        Assert.Equal(fahrzeuge.Key, Node(fahrzeuge, "Anhänger").DropOnto(Node(fahrzeuge, "Lieferwagen"), client))
        Assert.Equal("Anhänger:6, Lieferwagen:7, O'Brien's Stapler:8", Names(Node(client, "Fahrzeuge")))
        ' Down: Anhänger takes the Stapler's place, the nodes between move up one.
        fahrzeuge = Node(client, "Fahrzeuge")
        ' Anhänger (6) onto the Stapler (8) takes 8, and Lieferwagen and Stapler move up to 6 and
        ' 7.
        Node(fahrzeuge, "Anhänger").DropOnto(Node(fahrzeuge, "O'Brien's Stapler"), client)
        Assert.Equal("Lieferwagen:6, O'Brien's Stapler:7, Anhänger:8", Names(Node(client, "Fahrzeuge")))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub ADroppedNodeTakesItsAssetsAlongAndARefusedDropChangesNothing()
        Dim app = Seed(TreeType.Group)
        Dim client = app.SelectedClient
        Dim maschinen = app.Groups.FindByName("Maschinen"), fahrzeuge = app.Groups.FindByName("Fahrzeuge")
        Dim dreh = app.Groups.FindByName("Drehbänke")
        NewNode(app.Groups, "Ersatzteile", fahrzeuge.Key)
        Dim motor = app.Assets.AddNew()
        motor.Name = "Motor"
        motor.GroupKey = maschinen.Key
        ' Motor hangs under Fräse Y through ParentAssetKey, so it has to move wherever Fräse Y
        ' moves.
        motor.ParentAssetKey = app.Assets.FindByName("Fräse Y").Key
        Assert.True(app.Assets.Save())
        ' The tree is reloaded so that the new group and asset appear as nodes.
        client.LoadNodes(True)
        ' Onto a subgroup of its own group: into the subgroup, its sub-asset along.
        Assert.Equal(dreh.Key, Node(client, "Fräse Y").DropOnto(Node(client, "Drehbänke"), client))
        Assert.Equal("Drehbank X, Fräse Y", String.Join(", ", Node(client, "Drehbänke").Nodes.Select(Function(n) n.DisplayName)))
        ' A subgroup onto a subgroup elsewhere: under that group, with its assets and their sub-assets.
        Assert.Equal(fahrzeuge.Key, Node(client, "Drehbänke").DropOnto(Node(client, "Ersatzteile"), client))
        app.Assets.Requery()
        For Each name In {"Drehbank X", "Fräse Y", "Motor"}
            ' All three assets, including the sub-asset Motor, end with Fahrzeuge as their group
            ' and Drehbänke as their sub group.
            Assert.Equal((fahrzeuge.Key, dreh.Key), (app.Assets.FindByName(name).GroupKey, app.Assets.FindByName(name).SubGroupKey))
        Next
        ' Filtering on TvType 1 keeps the sub group nodes and leaves out the assets under
        ' Fahrzeuge.
        Assert.Equal("Ersatzteile, Drehbänke", String.Join(", ", Node(client, "Fahrzeuge").Nodes.Where(Function(n) n.TvType = 1).Select(Function(n) n.DisplayName)))
        ' Onto its own parent: refused.
        Assert.Null(Node(client, "Fräse Y").DropOnto(Node(client, "Drehbänke"), client))
        Assert.Equal("Drehbank X, Fräse Y", String.Join(", ", Node(client, "Drehbänke").Nodes.Select(Function(n) n.DisplayName)))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub TheLocationTreeOpensWithItsStoredSortNumbersAndASearchKeepsThem()
        Dim app = Seed(TreeType.Location)
        Dim client = app.SelectedClient
        ' The stored location numbers 1 and 5 are kept.
        Assert.Equal("Halle A:1, Halle B:5", Names(client))
        Dim f = app.FilterHelper
        f.SearchField = SearchField.Name
        f.SearchRequest = "Lieferwagen"
        Assert.Equal("Lieferwagen", f.FindNextAsset().DisplayName)
        ' Neither a search nor a full reload renumbers the top locations.
        client.LoadNodes(True)
        Assert.Equal("Halle A:1, Halle B:5", Names(client))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub OpeningTheTreeKeepsTheInventoryNumberOfAnAssetWithoutIcon()
        Dim app = Seed(TreeType.Group)
        NewAsset(app, "Bohrer", app.Groups.FindByName("Fahrzeuge").Key, Sub(n) n.InventoryNumber = "INV-006")
        app.SelectedClient.LoadNodes(True)
        ' The reload gives the new asset icon index 3, and the requeried store shows that its
        ' inventory number was not overwritten.
        Assert.Equal(3, Node(app.SelectedClient, "Bohrer").PicIndex)
        app.Assets.Requery()
        Assert.Equal("INV-006", app.Assets.FindByName("Bohrer").InventoryNumber)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub CheckSortNrRenumbersAGappedTreeInTreeOrder()
        Dim app = Seed(TreeType.Group)
        Dim client = app.SelectedClient
        ' The SQL writes 40 straight into the table, leaving a gap that the collections did not
        ' produce.
        RunSql("UPDATE [anl_str] SET [astr_sort] = 40 WHERE [astr_key] = ?", app.Assets.FindByName("Fräse Y").Key)
        client.LoadNodes(True)
        ' Loading the nodes alone shows the raw 40, and only CheckSortNr closes the gap back to 4.
        Assert.Equal("Drehbänke:2, Fräse Y:40", Names(Node(client, "Maschinen")))
        client.CheckSortNr()
        client.LoadNodes(True)
        Assert.Equal("Drehbänke:2, Fräse Y:4", Names(Node(client, "Maschinen")))
        ' The rest of the tree keeps its numbers 6 to 8.
        Assert.Equal("Lieferwagen:6, O'Brien's Stapler:7, Anhänger:8", Names(Node(client, "Fahrzeuge")))
        app.Dispose()
    End Sub

    <Fact>
    Public Sub SearchStepsThroughTheHitsOfEachFieldForwardAndBack()
        Dim app = Seed(TreeType.Group)
        Dim f = app.FilterHelper
        For Each c In {(SearchField.Name, "O'Brien"), (SearchField.PurchaseDate, "01.03.2022"), (SearchField.PurchasePrice, "7000"),
                       (SearchField.MarketValue, "9100"), (SearchField.InsuranceValue, "16000"), (SearchField.PolicyNr, "POL-77"),
                       (SearchField.InventoryNr, "INV-004"), (SearchField.SerialNr, "4711"), (SearchField.UserDefined, "Nord")}
            f.SearchField = c.Item1
            f.SearchRequest = c.Item2
            ' With ?. a missed search fails as a wrong value, not as a NullReferenceException.
            Assert.Equal("O'Brien's Stapler", f.FindNextAsset()?.DisplayName)
        Next
        f.SearchField = SearchField.InventoryNr
        ' The prefix matches five assets, and the state text reports the position of the current
        ' hit among them.
        f.SearchRequest = "INV-00"
        Assert.Equal("Drehbank X", f.FindNextAsset().DisplayName)
        Assert.Equal("Fräse Y", f.FindNextAsset().DisplayName)
        Assert.Equal("Ergebnis 2 Von 5 wird angezeigt", f.SearchResultState)
        Assert.Equal("Drehbank X", f.FindPreviousAsset().DisplayName)
        ' Going back from the first hit wraps round to the last one, Anhänger.
        Assert.Equal("Anhänger", f.FindPreviousAsset().DisplayName)
        ' The found node's parents are expanded.
        Assert.True(Node(app.SelectedClient, "Fahrzeuge").IsExpanded)
        f.SearchRequest = "nothing like this"
        ' With no hit, FindNextAsset returns Nothing and the state reports that nothing was found.
        Assert.Null(f.FindNextAsset())
        Assert.Equal("Nichts gefunden", f.SearchResultState)
        app.Dispose()
    End Sub

    <Fact>
    Public Sub FiltersShowOnlyTheChosenGroupOrSubKey()
        Dim app = Seed(TreeType.Group)
        Dim client = app.SelectedClient
        Dim f = app.FilterHelper
        f.TreeTypeFilter = TreeType.Group
        Assert.Equal("Maschinen, Fahrzeuge", String.Join(", ", f.GroupFilterItems.Select(Function(i) i.Name)))
        ' The first group item is Maschinen, so after RunFilter only that top group is left.
        f.SelGroupFilter = f.GroupFilterItems(0)
        f.RunFilter()
        Assert.Equal("Maschinen", client.Nodes.Single().DisplayName)
        Assert.Equal("Drehbänke, Fräse Y", String.Join(", ", Node(client, "Maschinen").Nodes.Select(Function(n) n.DisplayName)))
        ' A sub key keeps only that sub group and its assets.
        f.SelSubGroupFilter = f.SubGroupFilterItems.Select(Function(c) c.Value).OfType(Of FilterItem)().Single()
        f.RunFilter()
        ' With a sub key chosen, the filter state names the group and the sub group separated by "
        ' / ".
        Assert.Equal("Maschinen / Drehbänke", f.GroupFilterState)
        Assert.Equal("Drehbänke", Node(client, "Maschinen").Nodes.Single().DisplayName)
        Assert.Equal("Drehbank X", Node(client, "Drehbänke").Nodes.Single().DisplayName)
        ' After the reset, no filter is active and both top groups are back.
        f.ResetFilters(TreeType.Group)
        Assert.False(f.IsFilterActive)
        Assert.Equal(2, client.Nodes.Count)
        ' Location filter on a sub location.
        client.TreeType = TreeType.Location
        f.TreeTypeFilter = TreeType.Location
        f.SelLocationFilter = f.LocationFilterItems.First(Function(i) i.Name = "Halle A")
        ' Halle A has exactly one sub location item, and the filter then keeps only Raum 1, which
        ' hides Fräse Y.
        f.SelSubLocationFilter = f.SubLocationFilterItems.Select(Function(c) c.Value).OfType(Of FilterItem)().Single()
        f.RunFilter()
        Assert.Equal("Raum 1", Node(client, "Halle A").Nodes.Single().DisplayName)
        Assert.Null(Node(client, "Fräse Y"))
        app.Dispose()
    End Sub

End Class
