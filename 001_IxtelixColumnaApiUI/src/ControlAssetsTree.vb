''' <summary>
''' The group tree of the selected client as the Api's tree nodes give it, siblings by type, sort
''' value and name; asset colours and bold groups as the legend shows. A double-click opens an
''' asset in FormAssetData or a group in FormGroupDetails.
''' </summary>
Public Class ControlAssetsTree

    Private _app As Application

    Public Property App As Application
        Get
            Return _app
        End Get
        Set(value As Application)
            _app = value
            If value IsNot Nothing Then LoadTree()
        End Set
    End Property

    Public Property FormAssetData As FormAssetData

    Public Property FormGroupDetails As FormGroupDetails

    ''' <summary>
    ''' Opens the tree as the tree view does (shared filter helper, sort-number check) and loads it
    ''' in full, so the search sees every node.
    ''' </summary>
    Private Sub LoadTree()
        If _app.FilterHelper Is Nothing Then _app.FilterHelper = New SearchAndFilterHelper(_app)
        _app.SelectedClient.TreeType = TreeType.Group
        _app.SelectedClient.CheckSortNr()
        TreeView1.Nodes.Clear()
        AddNodes(TreeView1.Nodes, _app.SelectedClient)
    End Sub

    Private Sub AddNodes(items As TreeNodeCollection, parent As ITreeNode)
        For Each n In parent.Nodes.OrderByDescending(Function(x) x.TvType).ThenBy(Function(x) x.SortValue).ThenBy(Function(x) x.DisplayName).ToList()
            n.LoadNodes(False)
            Dim item = items.Add(n.Key, n.DisplayName)
            item.Tag = n
            If n.TvType = TreeViewNodeType.Asset Then
                item.ForeColor = ControlAssetsTreeLegend.StatusColor(ConvertAssetStatus(n.PicIndex))
            Else
                item.NodeFont = New Font(TreeView1.Font, FontStyle.Bold)
            End If
            AddNodes(item.Nodes, n)
        Next
    End Sub

    Private Sub TreeView1_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        Dim node As ITreeNode = e.Node.Tag
        If node.TvType = TreeViewNodeType.Asset Then
            OpenAsset(_app.Assets.FindByKey(node.Key))
        Else
            OpenGroup(_app.Groups.FindByKey(node.Key))
        End If
    End Sub

    ''' <summary>
    ''' Shows the asset in the asset window; one open on another asset is closed first (it asks to
    ''' save its changes).
    ''' </summary>
    Public Sub OpenAsset(asset As Asset)
        If FormAssetData IsNot Nothing AndAlso FormAssetData.ControlAssetData1.Asset IsNot asset Then FormAssetData.Close()
        If FormAssetData Is Nothing Then
            FormAssetData = New FormAssetData With {.ControlAssetsTree = Me}
            AddHandler FormAssetData.FormClosed, Sub() ReloadNode(asset.Key)
            FormAssetData.ControlAssetData1.App = _app
            FormAssetData.ControlAssetData1.Asset = asset
        End If
        FormAssetData.Show()
        FormAssetData.Activate()
    End Sub

    ''' <summary>
    ''' Loads the node with its siblings again as saved, so a name or status changed in the asset
    ''' window shows.
    ''' </summary>
    Private Sub ReloadNode(key As String)
        Dim item = TreeView1.Nodes.Find(key, True).FirstOrDefault()
        If item Is Nothing Then Return
        Dim parent = CType(item.Tag, ITreeNode).ParentNode
        Dim items = If(item.Parent Is Nothing, TreeView1.Nodes, item.Parent.Nodes)
        parent.LoadNodes(True)
        items.Clear()
        AddNodes(items, parent)
    End Sub

    Public Sub OpenGroup(group As Group)
        If FormGroupDetails Is Nothing OrElse FormGroupDetails.IsDisposed Then
            FormGroupDetails = New FormGroupDetails
            FormGroupDetails.ControlGroupDetails1.App = _app
        End If
        FormGroupDetails.ControlGroupDetails1.Group = group
        FormGroupDetails.Show()
        FormGroupDetails.Activate()
    End Sub

    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click
        Dim frm As New FormAssetsTreeSearch
        frm.ControlAssetsTreeSearch1.TreeView = TreeView1
        frm.Show(ParentForm)
    End Sub

    Private Sub cmdLegend_Click(sender As Object, e As EventArgs) Handles cmdLegend.Click
        Using frm As New FormAssetsTreeLegend
            frm.ShowDialog(ParentForm)
        End Using
    End Sub

End Class
