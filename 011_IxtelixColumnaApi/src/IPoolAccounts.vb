' Declares the COM-visible collection contract for PoolAccount rows. It offers positional, key,
' id, name, ItemByPk and ItemByUk lookups, plus Add, Remove, Requery, a Boolean Save and an
' enumerator.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Collections

<Guid("5108f5ba-bdf8-4d02-8484-5eba313ed3bc")>
<ComVisible(True)>
<Description("Tabelle: anl_kon")>
Public Interface IPoolAccounts

#Region " Properties "

    ''' <summary>
    ''' Here the default indexer is positional, unlike IOrganizationalUnits, whose default takes an
    ''' id.
    ''' </summary>
    Default ReadOnly Property Item(ByVal index As Integer) As PoolAccount

    ReadOnly Property Count() As Integer

    ReadOnly Property Application() As Application

#End Region

#Region " Methods "

    ''' <summary>Add a New PoolAccount To PoolAccounts.</summary>
    Sub Add(ByVal poolAccount As PoolAccount)

    ''' <summary>Deletes a PoolAccount.</summary>
    Sub Remove(ByVal poolAccount As PoolAccount)

    Function ItemByPk(ByVal pkValue As String) As PoolAccount

    ''' <summary>
    ''' Takes the account id, its accounting type and its account type together.
    ''' </summary>
    Function ItemByUk(ByVal id As String, ByVal accountingType As AccountingType, ByVal type As AccountTypes) As PoolAccount

    Sub Requery()

    Function Save() As Boolean

    Function GetEnumerator() As IEnumerator

#End Region

    ''' <summary>
    ''' These members are declared last, so they take the last COM slots. Moving them reorders the
    ''' interface for COM clients.
    ''' </summary>
    ReadOnly Property ItemByKey(ByVal key As String) As PoolAccount

    ReadOnly Property ItemById(ByVal id As String, ByVal accountingType As Ixtelix.Columna.Api.AccountingType) As PoolAccount

    Function FindByName(ByVal name As String) As PoolAccount

End Interface
