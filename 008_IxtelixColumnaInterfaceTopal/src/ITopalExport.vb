' Declares the COM-visible contract of an export component. Connection and selection settings are
' properties, and the operations are a profile check against a CES file, login and logout, booking
' export, account and cost-center checks that return Integer codes, error display and disposal.
Imports System.Runtime.InteropServices
<ComVisible(True)>
<Guid("9C50EAE8-C418-410C-AA5E-DCB28B68D461")>
Public Interface ITopalExport
    Property FromClient As Integer
    Property FromBusinessYear As Integer
    Property ToClient As Integer
    Property ToBusinessYear As Integer
    Property ProfileName As String
    Property UserName As String
    Property Password As String
    Property IP As String
    Property TopalProfileName As String
    Property NumberRangeName As String
    Function CheckTopalProfile(cesFile As String) As Boolean
    Function Login(ip As String, username As String, password As String) As Boolean
    Sub Logout()
    ''' <summary>
    ''' The optional parameters let COM callers leave out the cost center and the compound flag. The
    ''' Integer result is a code whose meaning the implementing class defines.
    ''' </summary>
    Function ExportBooking(
                ByVal docNr As Integer,
                ByVal docDate As Date,
                ByVal accountNr As String,
                ByVal contraAccountNr As String,
                ByVal text As String,
                ByVal credit As Decimal,
                Optional ByVal costCenterCode As String = "",
                Optional ByVal isCompound As Boolean = False) As Integer

    Function CheckAccount(ByVal accNr As String) As Integer

    Function CheckCostCenter(ByVal cosNr As String) As Integer

    Sub ShowLastError()

    Sub Dispose()

End Interface
