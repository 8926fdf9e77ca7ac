''' <summary>
''' Values of ContactType.DefinitionType (aktypzus_typ): 0 default contact type, 1 user-defined.
''' </summary>
Public Enum ContactDefinitionType
    [Default] = 0
    Custom = 1
End Enum
