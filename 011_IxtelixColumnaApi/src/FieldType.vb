''' <summary>
''' Friend enumeration of four value kinds: String, Integer, Double and Date.
''' </summary>
Friend Enum FieldType
    [String]
    [Integer]
    [Double]
    [Date]
End Enum
