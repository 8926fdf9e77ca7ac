''' <summary>
''' Uses the same numbers as TreeSort, 0 to 3, but is not COM-visible.
''' </summary>
Public Enum TreeSortValue
    Manually = 0
    Alphabetical = 1
    AssetStatus = 2
    InventoryNr = 3
End Enum
