' Declares the COM-visible collection of accounts, noted as table anl_kpl. An account can be found
' by its string key, by position, or by account number together with accounting type; the default
' indexer uses that last pair.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ComVisible(True)>
<Guid("19679C42-B2B4-4214-BAA9-F232D4A346E3")>
<Description("Tabelle: anl_kpl")>
Public Interface IAccounts

    ReadOnly Property ItemByKey(ByVal key As String) As Account
    ReadOnly Property Item(ByVal index As Integer) As Account
    Default ReadOnly Property ItemById(ByVal id As String, ByVal accountingType As AccountingType) As Account
    ReadOnly Property Count As Integer
    ReadOnly Property Application As Application

    Sub Add(ByVal account As Account)
    Sub Remove(ByVal account As Account)
    Function ItemByPk(ByVal pkValue As String) As Account
    ''' <summary>
    ''' The unique-key lookup needs the account number, accounting type and account type together.
    ''' </summary>
    Function ItemByUk(ByVal id As String, ByVal accountingType As AccountingType, ByVal type As AccountTypes) As Account
    Sub Requery()
    Function Save() As Boolean
    Function GetEnumerator() As IEnumerator
End Interface
