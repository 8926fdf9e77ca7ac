Imports System.ComponentModel

''' <summary>
''' Collection over the anl_azuo table. OverwriteChanges means updates do not compare original
''' values, so the last save wins. Filtering runs on the client.
''' </summary>
<DisplayName("Abschreibungsmethodenzuordnung")>
<Description("Tabelle: anl_azuo")>
<Ixtelix.Data.GridEditable(False)>
<Ixtelix.Data.EntityClassMetadata(TableName:="anl_azuo", DataTableName:="DepreciationMethodNames", ConflictOption:=System.Data.ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Friend Class DepreciationMethodNames
	Inherits Dal.Table(Of DepreciationMethodName, Application)

	''' <summary>
	''' Default property, so names(5) looks up Id 5, not the item at position 5.
	''' </summary>
	Default Public ReadOnly Property ItemById(ByVal id As Integer) As DepreciationMethodName
		Get
			Return FindById(id)
		End Get
	End Property

	''' <summary>
	''' Linear scan that returns the first match or Nothing.
	''' </summary>
	Private Function FindById(ByVal id As Integer) As DepreciationMethodName
		For Each itm As DepreciationMethodName In Me
			If itm.Id = id Then Return itm
		Next
		Return Nothing
	End Function

	''' <summary>
	''' Comparison ignores case through ToUpperInvariant. A null or empty name returns Nothing
	''' without scanning.
	''' </summary>
	Public Function FindByName(ByVal name As String) As DepreciationMethodName
		If String.IsNullOrEmpty(name) Then Return Nothing
		For Each itm As DepreciationMethodName In Me
			If itm.Name.ToUpperInvariant = name.ToUpperInvariant Then Return itm
		Next
		Return Nothing
	End Function

	''' <summary>
	''' Keys match exactly and case-sensitively, unlike FindByName. A null or empty key returns
	''' Nothing.
	''' </summary>
	Public Function FindByKey(ByVal key As String) As DepreciationMethodName
		If String.IsNullOrEmpty(key) Then Return Nothing
		For Each itm As DepreciationMethodName In Me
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

	Friend Sub New(ByVal manager As Application, ByVal filterExpression As String, ByVal sort As String)
		MyBase.New(manager, Nothing, filterExpression, sort)
	End Sub

	Friend Sub New(ByVal manager As Application, ByVal filterExpression As String)
		MyBase.New(manager, Nothing, filterExpression, "")
	End Sub

	Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of IEnumerable(Of DepreciationMethodName)), ByVal sort As String, ByVal sourceList As DepreciationMethodNames)
		MyBase.New(manager, getList, sort, sourceList)
	End Sub

	Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of IEnumerable(Of DepreciationMethodName)), ByVal sourceList As DepreciationMethodNames)
		MyBase.New(manager, getList, "", sourceList)
	End Sub

	<System.Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & "Please use the ""Manager"" property from now on!")>
	<ComponentModel.Browsable(False)>
	<ComponentModel.ReadOnly(True)>
	Public ReadOnly Property Application As Application
		Get
			Return Me.Manager
		End Get
	End Property

	''' <summary>
	''' Returns the depreciation method name by primary key.
	''' </summary>
	''' <param name="id">Depending on the source, an entity with this id (1, 3, 4, 6,...) will be returned.</param>
	''' <returns>The depreciation method name with the given Id.</returns>
	Public Function ItemByPk(ByVal id As Integer) As DepreciationMethodName

		' An empty list gives Nothing here, which is also what FirstOrDefault would return.
		If Count = 0 Then Return Nothing
		Return Me.Where(Function(itm) Object.Equals(itm.Id, id)).FirstOrDefault()

	End Function


	''' <summary>
	''' Returns the depreciation method name by unique key.
	''' </summary>
	''' <param name="id">Depending on the source, an entity with this id (1, 3, 4, 6,...) will be returned.</param>
	''' <param name="depreciationMethodId">Depending on the source, an entity with this depreciationMethodId (100, 130, 140, 160,...) will be returned.</param>
	''' <returns>The depreciation method name with the given Id and depreciationMethodId.</returns>
	Public Function ItemByUk(ByVal id As Integer, ByVal depreciationMethodId As Integer) As DepreciationMethodName

		If Count = 0 Then Return Nothing
		' Both Id and DepreciationMethodId must match. And evaluates both comparisons, with no
		' short-circuit.
		Return Me.Where(Function(itm) Object.Equals(itm.Id, id) And Object.Equals(itm.DepreciationMethodId, depreciationMethodId)).FirstOrDefault()

	End Function

End Class
