' Search choices, numbered from AllTree at 0 to SerialNumber at 7.
Option Explicit On
Option Strict On
Option Infer On

Public Enum SearchComboboxItems
    AllTree
    PurchaseDate
    PurchasePrice
    MarketValue
    InsuranceValue
    PolicyNumber
    InventoryNumber
    SerialNumber
End Enum
