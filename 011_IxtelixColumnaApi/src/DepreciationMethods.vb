' Provides a COM-visible, filterable collection of depreciation method entities built on the
' generic Dal.Table base and exposed to COM through IDepreciationMethods. Lookups by id, name or
' key walk the loaded items in order and return the first match or Nothing, so callers must check
' for Nothing. Interface members that the class does not expose publicly (Item, Count, Add,
' Remove, Requery, Save and GetEnumerator) are private implementations that pass straight through
' to the base table.
Option Explicit On
Option Strict On
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(IDepreciationMethods))>
<Guid("85F2EE16-EA62-42E9-A55F-864AD9DC9699")>
<DisplayName("Abschreibungsmethoden")>
<Description("Tabelle: anl_abs")>
<Ixtelix.Data.GridEditable(False)>
<Ixtelix.Data.EntityClassMetadata(TableName:="anl_abs", DataTableName:="DepreciationMethods", ConflictOption:=System.Data.ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class DepreciationMethods
	Inherits Dal.Table(Of DepreciationMethod, Application)
	Implements IDepreciationMethods


	Public ReadOnly Property ItemById(ByVal id As Integer) As DepreciationMethod Implements IDepreciationMethods.ItemById
		Get
			Return FindById(id)
		End Get
	End Property

	''' <summary>
	''' Linear scan in enumeration order: with duplicate ids the first one wins, and an unmatched id
	''' yields Nothing rather than an exception.
	''' </summary>
	Private Function FindById(ByVal id As Integer) As DepreciationMethod
		For Each itm As DepreciationMethod In Me
			If itm.Id = id Then Return itm
		Next
		Return Nothing
	End Function

	''' <summary>
	''' Compares without regard to case by upper-casing both sides with the invariant culture, so
	''' "linear" and "LINEAR" find the same entry. A null or empty name returns Nothing before any
	''' scan.
	''' </summary>
	Public Function FindByName(ByVal name As String) As DepreciationMethod Implements IDepreciationMethods.FindByName
		If String.IsNullOrEmpty(name) Then Return Nothing
		For Each itm As DepreciationMethod In Me
			If itm.Name.ToUpperInvariant = name.ToUpperInvariant Then Return itm
		Next
		Return Nothing
	End Function

	''' <summary>
	''' Unlike FindByName, this compares with the plain = operator and folds no case. A null or
	''' empty key returns Nothing.
	''' </summary>
	Public Function FindByKey(ByVal key As String) As DepreciationMethod Implements IDepreciationMethods.FindByKey
		If String.IsNullOrEmpty(key) Then Return Nothing
		For Each itm As DepreciationMethod In Me
			If itm.Key = key Then Return itm
		Next
		Return Nothing
	End Function

	Friend Sub New(ByVal manager As Application)
		MyBase.New(manager)
	End Sub

	Friend Sub New(ByVal manager As Application, ByVal noLoadData As Boolean)
		MyBase.New(manager, noLoadData)
	End Sub

	''' <summary>
	''' Both filter overloads pass Nothing as the second base argument, and the shorter overload
	''' passes an empty sort string.
	''' </summary>
	Friend Sub New(ByVal manager As Application, ByVal filterExpression As String, ByVal sort As String)
		MyBase.New(manager, Nothing, filterExpression, sort)
	End Sub

	Friend Sub New(ByVal manager As Application, ByVal filterExpression As String)
		MyBase.New(manager, Nothing, filterExpression, "")
	End Sub

	Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of IEnumerable(Of DepreciationMethod)), ByVal sort As String, ByVal sourceList As DepreciationMethods)
		MyBase.New(manager, getList, sort, sourceList)
	End Sub

	Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of IEnumerable(Of DepreciationMethod)), ByVal sourceList As DepreciationMethods)
		MyBase.New(manager, getList, "", sourceList)
	End Sub

	''' <summary>
	''' Private implementations like this one can be reached only through IDepreciationMethods,
	''' which the class declares as its default COM interface. Each forwards to the base table
	''' unchanged.
	''' </summary>
	Private ReadOnly Property IDepreciationMethods_Item(ByVal index As Integer) As DepreciationMethod Implements IDepreciationMethods.Item
		Get
			Return MyBase.Item(index)
		End Get
	End Property

	Private ReadOnly Property IDepreciationMethods_Count As Integer Implements IDepreciationMethods.Count
		Get
			Return MyBase.Count
		End Get
	End Property

	<System.Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & "Please use the ""Manager"" property from now on!")>
	<ComponentModel.Browsable(False)>
	<ComponentModel.ReadOnly(True)>
	Public ReadOnly Property Application As Application Implements IDepreciationMethods.Application
		Get
			Return Me.Manager
		End Get
	End Property

	Private Sub IDepreciationMethods_Add(ByVal depreciationMethod As DepreciationMethod) Implements IDepreciationMethods.Add
		MyBase.Add(depreciationMethod)
	End Sub

	Private Sub IDepreciationMethods_Remove(ByVal depreciationMethod As DepreciationMethod) Implements IDepreciationMethods.Remove
		MyBase.Remove(depreciationMethod)
	End Sub

	''' <summary>
	''' Returns Nothing at once for an empty table. Otherwise Object.Equals compares the boxed
	''' integers by value, and FirstOrDefault yields the first matching item or Nothing.
	''' </summary>
	Public Function ItemByPk(ByVal id As Integer) As DepreciationMethod Implements IDepreciationMethods.ItemByPk

		If Count = 0 Then Return Nothing
		Return Me.Where(Function(itm) Object.Equals(itm.Id, id)).FirstOrDefault()

	End Function

	Public Function ItemByUk(ByVal id As Integer) As DepreciationMethod Implements IDepreciationMethods.ItemByUk

		If Count = 0 Then Return Nothing
		Return Me.Where(Function(itm) Object.Equals(itm.Id, id)).FirstOrDefault()

	End Function

	Private Sub IDepreciationMethods_Requery() Implements IDepreciationMethods.Requery
		MyBase.Requery()
	End Sub

	''' <summary>
	''' The COM Save always calls the base Save with False, while .NET callers reach the base
	''' overloads directly.
	''' </summary>
	Private Function IDepreciationMethods_Save() As Boolean Implements IDepreciationMethods.Save
		Return MyBase.Save(False)
	End Function

	Private Function IDepreciationMethods_GetEnumerator() As IEnumerator Implements IDepreciationMethods.GetEnumerator
		Return MyBase.GetEnumerator()
	End Function

End Class
