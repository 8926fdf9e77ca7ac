' COM-visible enumeration that tells an asset from a sub-asset, with None as 0.
Imports System.Runtime.InteropServices

<ComVisible(True)>
<Guid("56C57FB8-FBB3-45E0-9C58-5BB409DEE37A")>
Public Enum AssetSubType
    None = 0
    Asset = 1
    SubAsset = 2
End Enum
