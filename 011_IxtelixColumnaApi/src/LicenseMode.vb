''' <summary>
''' Unknown is 0, so an unset LicenseMode reads as Unknown.
''' </summary>
Public Enum LicenseMode
    Unknown
    Inventory
    Finance
    Expert
End Enum
