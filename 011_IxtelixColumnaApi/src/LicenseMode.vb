''' <summary>
''' Unknown is 0, so an unset LicenseMode reads as Unknown.
''' </summary>
Public Enum LicenseMode
    Unknown
    Inventory
    Finance
    Expert
    ' The label settings (012) compare with Demo; the Application's LicenseMode never reports it.
    Demo
End Enum
