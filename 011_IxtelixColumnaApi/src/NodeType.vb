''' <summary>
''' Kinds of tree node, with implicit values from Asset = 0 to Client = 8.
''' </summary>
Public Enum NodeType
    Asset
    SubAsset
    Group
    SubGroup
    Location
    SubLocation
    OrgUnit
    SubOrgUnit
    Client
End Enum
