' Kinds of tree node; TreeNodeHelper compares each row's type code against Asset and Group.
Imports System.Runtime.InteropServices

<ComVisible(True)>
<Guid("F73BBEF9-F4DA-4FBF-B180-0B56E6EF97F3")>
Public Enum AssetType
    Asset = 0
    Group = 1
    Place = 2
    OrgUnit = 3
End Enum
