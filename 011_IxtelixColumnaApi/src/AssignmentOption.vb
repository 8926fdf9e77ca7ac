''' <summary>
''' Used as parpameter of AssignAllAssetToClients method
''' </summary>
Public Enum AssignmentOption
    ''' <summary>
    ''' CurrentClient = 0 is the value of an unassigned AssignmentOption.
    ''' </summary>
    CurrentClient
    AllClients
End Enum
