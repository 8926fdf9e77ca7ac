''' <summary>
''' TvType of a new tree node (see TreeNode): 0 asset, 1 group.
''' </summary>
Public Enum TreeViewNodeType
    Asset = 0
    Group = 1
End Enum
