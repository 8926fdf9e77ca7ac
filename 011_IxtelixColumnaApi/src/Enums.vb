''' <summary>
''' Stored Type, SubType and Level values of organisational units in anl_str. An org unit row
''' has tree type 3, as AssetType.OrgUnit.
''' </summary>
Public Class Enums

    Public Enum OrgUnitTypes
        OrgUnit = AssetType.OrgUnit
    End Enum

    Public Enum OrgUnitSubTypes
        None = 0
    End Enum

    Public Enum OrgUnitLevels
        None = 0
    End Enum

End Class
