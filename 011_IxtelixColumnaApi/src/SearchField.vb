''' <summary>
''' Values are implicit from Name = 0 to UserDefined = 8, so order matters. None (-1) is no
''' search field, set when the advanced search closes.
''' </summary>
Public Enum SearchField
    Name
    PurchaseDate
    PurchasePrice
    MarketValue
    InsuranceValue
    PolicyNr
    InventoryNr
    SerialNr
    UserDefined
    None = -1
End Enum
