' COM-visible tree sort order, with explicit values 0 to 3.
Imports System.Runtime.InteropServices

<ComVisible(True)>
<Guid("43b3bb1a-e9f7-4990-a31c-2e482713e258")>
Public Enum TreeSort

    Unsorted = 0
    Alphabetically = 1
    Status = 2
    InventoryNumber = 3

End Enum
