''' <summary>
''' Values are implicit from Name = 0 to UserDefined = 8, so order matters.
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
End Enum
