' COM-visible contract for editing, creating and copying accounts; edit and copy take an account
' key and a pool flag.
Imports System.Runtime.InteropServices

<ComVisible(True)>
<Guid("49FB1D1A-E165-4F7F-ACA3-584F51762FC6")>
Public Interface IAccountDataManager
    Sub EditAccountData(anlApp As Application, accountKey As String, isPoolAccounts As Boolean)
    Sub CreateNewAccount(anlApp As Application)
    Sub CopyAccount(anlApp As Application, accountKey As String, isPoolAccounts As Boolean)
End Interface
