' COM-visible contract for opening the application's windows; the Application they work with is
' set through App, and the activated-modules window returns a string.
Imports System.Runtime.InteropServices

<ComVisible(True)>
<Guid("81D4121D-D497-4B34-A9F0-0E4C9AF12826")>
Public Interface IWindowManager
    Property App As Application
    Sub OpenAssetTreeWindow()
    Sub UpdateTreeSort()
    Sub OpenLocationsWindow()
    Sub OpenOrgUnitsWindow()
    Function OpenActivatedModulesWindow(Optional adminMode As Boolean = False) As String
    Sub OpenClientWindow()
    Sub OpenBusinessYearsWindow()
    Sub OpenLicenseInformationWindow()
End Interface
