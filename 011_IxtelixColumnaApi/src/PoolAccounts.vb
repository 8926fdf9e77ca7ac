' Holds the pool account rows of table anl_kon as a typed collection of PoolAccount and exposes
' them through the COM interface IPoolAccounts. The constructors either load through the manager,
' apply a filter expression and a sort, or take a list delegate or a given list. The private
' interface members just forward to the Table base. Lookups scan the loaded items in memory, by
' primary key with exact matching, or by Id plus AccountingType, Key or Name with case-insensitive
' matching. FilterByAccountTypes builds a filter expression from enum flags and returns a new
' collection made through the filter constructor.
Imports Ixtelix.Data
Imports Ixtelix.Columna.Dal
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ClassInterface(ClassInterfaceType.None)>
<ComVisible(True), ComDefaultInterface(GetType(IPoolAccounts))>
<Guid("E15B8DC8-EF78-4A5D-B44B-EDF8476DF58C")>
<DisplayName("Kontenpool"), Description("Tabelle: anl_kon")>
<GridEditable(False)>
<EntityClassMetadata(
    TableName:="anl_kon", DataTableName:="PoolAccounts",
    ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class PoolAccounts
    Inherits Table(Of [PoolAccount], [Application])
    Implements IPoolAccounts

#Region "Construction, Destruction, Clone"

    Friend Sub New(manager As Application)
        MyBase.New(manager)
    End Sub

    Friend Sub New(manager As Application, noLoadData As Boolean)
        MyBase.New(manager, noLoadData)
    End Sub

    ''' <summary>
    ''' Passes Nothing for the list delegate, so the rows come from the filter expression and sort
    ''' instead of from a delegate.
    ''' </summary>
    Friend Sub New(manager As Application, filterExpression As String, sort As String)
        MyBase.New(manager, Nothing, filterExpression, sort)
    End Sub

    ''' <summary>
    ''' Used by FilterByAccountTypes; an empty sort string is passed on.
    ''' </summary>
    Friend Sub New(manager As Application, filterExpression As String)
        MyBase.New(manager, Nothing, filterExpression, "")
    End Sub

    ''' <summary>
    ''' Takes a delegate that yields the items, plus the collection they come from, in place of a
    ''' filter expression.
    ''' </summary>
    Friend Sub New(manager As Application, getList As Func(Of IEnumerable(Of [PoolAccount])), sort As String, sourceList As [PoolAccounts])
        MyBase.New(manager, getList, sort, sourceList)
    End Sub

    Friend Sub New(manager As Application, getList As Func(Of IEnumerable(Of [PoolAccount])), sourceList As [PoolAccounts])
        MyBase.New(manager, getList, "", sourceList)
    End Sub

#End Region

#Region "Methods"

#Region "Interface methods"

    Private ReadOnly Property IPoolAccounts_Item(index As Integer) As PoolAccount Implements [IPoolAccounts].Item
        Get
            Return MyBase.Item(index)
        End Get
    End Property

    Private ReadOnly Property IPoolAccounts_Count As Integer Implements [IPoolAccounts].Count
        Get
            Return MyBase.Count
        End Get
    End Property

    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & "Please use the ""Manager"" property from now on!", False)>
    <Browsable(False)>
    <[ReadOnly](True)>
    Public ReadOnly Property Application As Application Implements [IPoolAccounts].Application
        Get
            Return Manager
        End Get
    End Property

    Private Sub IPoolAccounts_Add(poolAccount As PoolAccount) Implements [IPoolAccounts].Add
        MyBase.Add(poolAccount)
    End Sub

    Private Sub IPoolAccounts_Remove(poolAccount As PoolAccount) Implements [IPoolAccounts].Remove
        MyBase.Remove(poolAccount)
    End Sub

    ''' <summary>
    ''' Finde einen Eintrag des Kontorahmen mit dem Index, Accounting Type is not unique
    ''' </summary>
    Public Function ItemByPk(id As String) As PoolAccount Implements [IPoolAccounts].ItemByPk
        If Me.Count <= 0 Then Return Nothing
        ' Object.Equals compares the Id strings ordinally and case-sensitively, unlike FindById.
        ' Since Id alone is not unique across accounting types, the first match in enumeration
        ' order is returned.
        Return (From itm In Me Where Equals(itm.Id, id)).FirstOrDefault()
    End Function

    Public Function ItemByUk(id As String, accountingType As AccountingType, type As [AccountTypes]) As PoolAccount Implements [IPoolAccounts].ItemByUk
        If Me.Count <= 0 Then Return Nothing
        ' Matches all three parts exactly. Type is compared as an enum value, so a combined flag
        ' value only matches an account holding that same combination.
        Return (From itm In Me Where Equals(itm.Id, id) And Equals(itm.AccountingType, accountingType) And Equals(itm.Type, type)).FirstOrDefault()
    End Function

    Private Sub IPoolAccounts_Requery() Implements [IPoolAccounts].Requery
        MyBase.Requery()
    End Sub

    Private Function IPoolAccounts_Save() As Boolean Implements [IPoolAccounts].Save
        Return MyBase.Save(False)
    End Function

    Private Function IPoolAccounts_GetEnumerator() As System.Collections.IEnumerator Implements [IPoolAccounts].GetEnumerator
        Return MyBase.GetEnumerator()
    End Function

#End Region

#End Region

#Region "Filter"

    ''' <summary>
    ''' Keeps the collection last returned by FilterByAccountTypes; each call replaces it.
    ''' </summary>
    Private _filterList As [PoolAccounts]

    Public Sub New(application As Application, list As IEnumerable(Of PoolAccount))
        MyBase.New(application, list)
    End Sub

    Public ReadOnly Property ItemById(id As String, accountingType As AccountingType) As PoolAccount Implements [IPoolAccounts].ItemById
        Get
            Return FindById(id, accountingType)
        End Get
    End Property

    Public ReadOnly Property ItemByKey(key As String) As PoolAccount Implements [IPoolAccounts].ItemByKey
        Get
            Return FindByKey(key)
        End Get
    End Property

    Private Function FindById(id As String, accountingType As AccountingType) As PoolAccount
        ' Nothing and an empty Id both give Nothing before any scan.
        If id Is Nothing Then Return Nothing
        If String.IsNullOrEmpty(id) Then Return Nothing
        For Each itm As PoolAccount In Me
            ' Case is ignored through ToUpperInvariant, so "a10" finds an account stored as "A10",
            ' but only if its AccountingType matches too; the first such item wins.
            If itm.Id.ToUpperInvariant() = id.ToUpperInvariant() And itm.AccountingType = accountingType Then Return itm
        Next
        Return Nothing
    End Function

    Private Function FindByKey(key As String) As PoolAccount
        If key Is Nothing Then Return Nothing
        If String.IsNullOrEmpty(key) Then Return Nothing
        For Each itm As PoolAccount In Me
            ' Key lookup ignores case and accounting type, so the first account with that key is
            ' returned.
            If itm.Key.ToUpperInvariant() = key.ToUpperInvariant() Then Return itm
        Next
        Return Nothing
    End Function

    Public Function FindByName(name As String) As PoolAccount Implements [IPoolAccounts].FindByName
        If String.IsNullOrEmpty(name) Then Return Nothing
        For Each itm As PoolAccount In Me
            If itm.Name.ToUpperInvariant() = name.ToUpperInvariant() Then Return itm
        Next
        Return Nothing
    End Function

    Public Function FilterByAccountTypes(type As [AccountTypes]) As [PoolAccounts]
        ' For a flags value, Enum.ToString joins member names with ", ", so splitting on commas
        ' gives one name per set flag; TryParse ignores the leading space.
        Dim util_list = type.ToString().Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
        Dim condition_counter As Integer = 0
        Dim condition_string As String = ""
        For Each util_item As String In util_list
            Dim account_type As AccountTypes
            [Enum].TryParse(Of [AccountTypes])(util_item, True, account_type)
            ' Each name is turned back into its stored integer code through
            ' Converters.ConvertType, giving one quoted equality term per flag.
            condition_string &= "(Type = '" & Converters.ConvertType(account_type).ToString() & "')"
            ' The counter leaves out the separator after the last term, so two flags give "(Type =
            ' 'x') OR (Type = 'y')" and one flag gives a single term with no OR.
            If (util_list.Length - 1) <> condition_counter Then
                condition_string &= " OR "
            End If
            condition_counter += 1
        Next

        ' The result is a new collection created from Manager with this filter; the current
        ' instance and its items are left unchanged.
        _filterList = New [PoolAccounts](Manager, condition_string)
        Return _filterList
    End Function

#End Region

#Region "Methods"

    Friend Function Exists(id As String, accountingType As AccountingType) As Boolean

        ' An empty Id, or an empty collection, gives False without a query.
        If String.IsNullOrEmpty(id) Then Return False

        If Count < 1 Then Return False

        'Id combined with product type, plan and proper key index are unique
        'So there is only one object allowed
        If (From itm In Me Where String.Equals(itm.Id, id, StringComparison.OrdinalIgnoreCase) And itm.AccountingType = accountingType).Count() > 1 Then Return True

        Return False

    End Function

#End Region

End Class
