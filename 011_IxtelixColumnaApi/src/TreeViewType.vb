''' <summary>
''' TvType of the node that sub-assets hang under: 0, an asset (product) node.
''' </summary>
Public Enum TreeViewType
    Product = 0
End Enum
