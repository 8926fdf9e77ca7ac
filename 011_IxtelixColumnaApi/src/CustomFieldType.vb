''' <summary>
''' Values of CustomField.Type (see CustomField.TypeAsString): 1 text, 2 whole number, 3 amount
''' (Double), 4 date.
''' </summary>
Public Enum CustomFieldType
    cftString = 1
    cftInteger = 2
    cftValuta = 3
    cftDate = 4
End Enum
