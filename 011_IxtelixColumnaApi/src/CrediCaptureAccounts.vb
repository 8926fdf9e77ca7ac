' Holds the loaded CrediCaptureAccount rows for one Application manager and exposes them to COM
' through ICrediCaptureAccounts. Lookups scan the in-memory items. ItemById and the default
' ItemByKey property use private ordinal, case-insensitive finders, and FindByName does the same
' on Name. Exists checks Id or Name with current-culture rules, while ItemByPk and ItemByUk use
' exact Object.Equals on Id. The privately implemented interface members forward Item, Count, Add,
' Remove, Requery, Save and GetEnumerator to the base table, so COM clients reach the same data.
Imports Ixtelix.Data
Imports Ixtelix.Core
Imports Ixtelix.Utilities
Imports Ixtelix.Common.UI
Imports Ixtelix.Columna.Dal
Imports Ixtelix.TextTranslation
Imports System.ComponentModel
Imports System.Runtime.InteropServices
<ComVisible(True)> _
<ClassInterface(ClassInterfaceType.None)> _
<ComDefaultInterface(GetType(ICrediCaptureAccounts))> _
<Guid("689DF2BB-01F4-4C7E-9F42-05430F4CEF57")> _
<DisplayName("CrediCaptureAccounts")>
<Description("Tabelle: CrediCaptureAccounts. Speichert die Konten nach denen in der Fibu die OP gesucht werden.")>
<EntityClassMetadata(TableName:="CrediCaptureAccounts", DataTableName:="CrediCaptureAccounts", ConflictOption:=Global.System.Data.ConflictOption.OverwriteChanges, FilteringOnServer:=False)> _
<GridEditable(False)> _
Public Class CrediCaptureAccounts
  Inherits Table(Of CrediCaptureAccount, Application)
  Implements ICrediCaptureAccounts
  ''' <summary>
  ''' Case-insensitive, so "ab12" finds an account whose Id is "AB12"; ItemByPk would not.
  ''' </summary>
  Public Overloads ReadOnly Property ItemById(ByVal id As String) As CrediCaptureAccount Implements ICrediCaptureAccounts.ItemById
    Get
      Return Me.FindById(id)
    End Get
  End Property
  ''' <summary>
  ''' As the Default property, accounts(key) resolves by Key, not by position. Positional access for
  ''' COM goes through the interface's Item.
  ''' </summary>
  Default Public Overloads ReadOnly Property ItemByKey(ByVal key As String) As CrediCaptureAccount Implements ICrediCaptureAccounts.ItemByKey
    Get
      Return Me.FindByKey(key)
    End Get
  End Property
  ''' <summary>
  ''' A null or empty name returns Nothing without scanning. Otherwise the first account in
  ''' enumeration order whose Name matches, ignoring case, is returned.
  ''' </summary>
  Public Function FindByName(ByVal name As String) As CrediCaptureAccount Implements ICrediCaptureAccounts.FindByName
    If String.IsNullOrEmpty(name) Then
      Return Nothing
    End If
    For Each itm As CrediCaptureAccount In Me
      If itm.Name.Equals(name, System.StringComparison.OrdinalIgnoreCase) Then
        Return itm
      End If
    Next
    Return Nothing
  End Function
  ''' <summary>
  ''' Same rules as FindByName, applied to Key; used by the default ItemByKey property.
  ''' </summary>
  Private Function FindByKey(ByVal key As String) As CrediCaptureAccount
    If String.IsNullOrEmpty(key) Then
      Return Nothing
    End If
    For Each itm As CrediCaptureAccount In Me
      If itm.Key.Equals(key, System.StringComparison.OrdinalIgnoreCase) Then
        Return itm
      End If
    Next
    Return Nothing
  End Function
  ''' <summary>
  ''' Same rules applied to Id; used by ItemById.
  ''' </summary>
  Private Function FindById(ByVal id As String) As CrediCaptureAccount
    If String.IsNullOrEmpty(id) Then
      Return Nothing
    End If
    For Each itm As CrediCaptureAccount In Me
      If itm.Id.Equals(id, System.StringComparison.OrdinalIgnoreCase) Then
        Return itm
      End If
    Next
    Return Nothing
  End Function
  ''' <summary>
  ''' Uses current-culture comparison, unlike the ordinal finders, and succeeds if either Id or Name
  ''' matches. For example, "bank" is found through a Name "Bank" even when no Id equals it.
  ''' </summary>
  Public Function Exists(ByVal idOrName As String) As Boolean
    If Me.Count = 0 Then
      Return False
    End If
    If Me.Where(Function(itm As CrediCaptureAccount) String.Equals(itm.Id, idOrName, StringComparison.CurrentCultureIgnoreCase) OrElse String.Equals(itm.Name, idOrName, StringComparison.CurrentCultureIgnoreCase)).Count > 0 Then
      Return True
    End If
    Return False
  End Function
  Friend Sub New(ByVal manager As Application)
    MyBase.New(manager)
  End Sub
  Friend Sub New(ByVal manager As Application, ByVal noLoadData As Boolean)
    MyBase.New(manager, noLoadData)
  End Sub
  ''' <summary>
  ''' The constructors only forward to the base table. The filter forms pass Nothing as the list
  ''' source, and an empty sort when none is given.
  ''' </summary>
  Friend Sub New(ByVal manager As Application, ByVal filterExpression As String, ByVal sort As String)
    MyBase.New(manager, Nothing, filterExpression, sort)
  End Sub
  Friend Sub New(ByVal manager As Application, ByVal filterExpression As String)
    MyBase.New(manager, Nothing, filterExpression, "")
  End Sub
  Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of Global.System.Collections.Generic.IEnumerable(Of CrediCaptureAccount)), ByVal sort As String, ByVal sourceList As CrediCaptureAccounts)
    MyBase.New(manager, getList, sort, sourceList)
  End Sub
  Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of Global.System.Collections.Generic.IEnumerable(Of CrediCaptureAccount)), ByVal sourceList As CrediCaptureAccounts)
    MyBase.New(manager, getList, "", sourceList)
  End Sub
  ''' <summary>
  ''' These interface members are private, so they are reachable only through ICrediCaptureAccounts;
  ''' each forwards to the base table.
  ''' </summary>
  Private Overloads ReadOnly Property ICrediCaptureAccounts_Item(ByVal index As Integer) As CrediCaptureAccount Implements ICrediCaptureAccounts.Item
    Get
      Return MyBase.Item(index)
    End Get
  End Property
  Private ReadOnly Property ICrediCaptureAccounts_Count As Integer Implements ICrediCaptureAccounts.Count
    Get
      Return MyBase.Count
    End Get
  End Property
<Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please use the ""Manager"" property from now on!")>
  <Browsable(False)>
  <[ReadOnly](True)>
  Public ReadOnly Property Application As Application Implements ICrediCaptureAccounts.Application
    Get
      Return MyBase.Manager
    End Get
  End Property
  Private Overloads Sub ICrediCaptureAccounts_Add(ByVal crediCaptureAccount As CrediCaptureAccount) Implements ICrediCaptureAccounts.Add
    MyBase.Add(crediCaptureAccount)
  End Sub
  Private Overloads Sub ICrediCaptureAccounts_Remove(ByVal crediCaptureAccount As CrediCaptureAccount) Implements ICrediCaptureAccounts.Remove
    MyBase.Remove(crediCaptureAccount)
  End Sub
  ''' <summary>
  ''' Object.Equals on two strings is exact and case-sensitive, so "ab12" does not find "AB12". It
  ''' returns the first match, or Nothing when nothing matches.
  ''' </summary>
  Public Overloads Function ItemByPk(ByVal id As String) As CrediCaptureAccount Implements ICrediCaptureAccounts.ItemByPk
    If Me.Count < 1 Then Return Nothing
    Return Me.Where(Function(itm As CrediCaptureAccount) Object.Equals(itm.Id, id)).FirstOrDefault
  End Function
  ''' <summary>
  ''' Uses the same exact Id match as ItemByPk.
  ''' </summary>
  Public Overloads Function ItemByUk(ByVal id As String) As CrediCaptureAccount Implements ICrediCaptureAccounts.ItemByUk
    If Me.Count < 1 Then Return Nothing
    Return Me.Where(Function(itm As CrediCaptureAccount) Object.Equals(itm.Id, id)).FirstOrDefault
  End Function
  Private Overloads Sub ICrediCaptureAccounts_Requery() Implements ICrediCaptureAccounts.Requery
    MyBase.Requery
  End Sub
  ''' <summary>
  ''' Passes False to the base Save and hands its result back to the interface caller.
  ''' </summary>
  Private Overloads Function ICrediCaptureAccounts_Save() As Boolean Implements ICrediCaptureAccounts.Save
    Return MyBase.Save(False)
  End Function
  Private Function ICrediCaptureAccounts_GetEnumerator() As Global.System.Collections.IEnumerator Implements ICrediCaptureAccounts.GetEnumerator
    Return MyBase.GetEnumerator
  End Function
End Class
