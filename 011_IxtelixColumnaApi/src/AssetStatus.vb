' COM-visible flag states of an asset, which Utilities.ConvertAssetStatus produces from integer
' codes.
Imports System.Runtime.InteropServices

<ComVisible(True)>
<Flags()>
<Guid("DB69D58D-5F7C-45AE-B9CD-FC06DA3E6141")>
Public Enum AssetStatus
    None = 0
    DepreciationNotificationPlan = 1
    NotificationPlan = 2
    DiscardedAsset = 4
End Enum
