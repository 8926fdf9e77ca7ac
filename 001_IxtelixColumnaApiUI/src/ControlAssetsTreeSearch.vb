''' <summary>
''' Searches the nodes of TreeView for a text (any case) and lists the hits by their path; picking
''' a hit selects its node in the tree.
''' </summary>
Public Class ControlAssetsTreeSearch

    Public Property TreeView As System.Windows.Forms.TreeView

    Public Property ResultNodes As List(Of System.Windows.Forms.TreeNode)

    Private Sub cmdSearch_Click(sender As Object, e As EventArgs) Handles cmdSearch.Click
        ResultNodes = AllNodes(TreeView.Nodes).Where(Function(n) n.Text.IndexOf(txtSearch.Text, StringComparison.CurrentCultureIgnoreCase) >= 0).ToList()
        lstResults.Items.Clear()
        lstResults.Items.AddRange(ResultNodes.Select(Function(n) n.FullPath).ToArray())
    End Sub

    Private Shared Function AllNodes(nodes As TreeNodeCollection) As IEnumerable(Of System.Windows.Forms.TreeNode)
        Return nodes.Cast(Of System.Windows.Forms.TreeNode).SelectMany(Function(n) {n}.Concat(AllNodes(n.Nodes)))
    End Function

    Private Sub lstResults_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstResults.SelectedIndexChanged
        If lstResults.SelectedIndex >= 0 Then TreeView.SelectedNode = ResultNodes(lstResults.SelectedIndex)
    End Sub

End Class
