' Declares the COM-visible contract that TopalImport implements. It holds source and destination
' settings as properties, a profile check against a CES file, a number-range listing, and the
' import of accounts and cost centers, which returns a count or -1.
Imports System.Runtime.InteropServices
<ComVisible(True)>
<Guid("E920D5C7-68AE-4943-A8FC-F771F49887C0")>
Public Interface ITopalImport
    Property FromClient As Integer
    Property FromBusinessYear As Integer
    Property ToClient As Integer
    Property ToBusinessYear As Integer
    Property ProfileName As String
    Property UserName As String
    Property Password As String
    Property IP As String
    Property TopalProfileName As String
    Function CheckTopalProfile(cesFile As String) As Boolean
    Function FillNumberRange(cesFile As String) As String()

    Function ImportAccountsAndCostcenter(cesFile As String, isActive As Boolean, handle As Integer) As Integer

    Sub Dispose()

End Interface
