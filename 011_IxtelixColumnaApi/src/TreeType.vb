''' <summary>
''' TreeTypes from TreeView
''' </summary>
Public Enum TreeType

    ''' <summary>
    ''' None is 0, and Group, Location and OrgUnit follow implicitly as 1 to 3.
    ''' </summary>
    None

    ''' <summary>Tree type Group.</summary>
    Group

    ''' <summary>Tree type Place.</summary>
    Location

    ''' <summary>Tree type OrgUnit.</summary>
    OrgUnit

End Enum
