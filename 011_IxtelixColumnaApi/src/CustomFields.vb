' Holds the CustomField rows of anl_invdef as a table. Its constructors forward to the generic
' Table base to load every row, a filtered and sorted subset, a given list, or a list produced by
' a delegate. Lookups find a definition by Id, by exact name or by primary key, each by scanning
' the loaded rows. The ICustomFields members seen by COM are mostly private forwarders to the base
' class.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.InteropServices
Imports Ixtelix.Columna.Dal
Imports Ixtelix.Data

''' <summary>
''' Definition von zusätzlichen Inventar-Eingaben.
''' </summary>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(ICustomFields))>
<Guid("8B401389-A643-4CD0-BE47-5E090371CE95")>
<DisplayName("Definition von zusätzlichen Inventar-Eingaben")>
<Description("Tabelle: anl_invdef")>
<EntityClassMetadata(TableName:="anl_invdef", DataTableName:="CustomFields", FilteringOnServer:=False, ConflictOption:=ConflictOption.OverwriteChanges)>
<GridEditable(False)>
Public Class CustomFields
	Inherits Table(Of CustomField, Application)
	Implements ICustomFields

#Region "Constructors"

	''' <inheritdoc/>
	Friend Sub New(ByVal application As Application, ByVal list As IEnumerable(Of CustomField))
		MyBase.New(application, list)
	End Sub

	''' <summary>Initialisiert eine neue <see cref="CustomFields"/>-List</summary>
	''' <param name="application"></param>
	Friend Sub New(Byval application As Application)
		MyBase.New(application)
	End Sub

	''' <inheritdoc/>
	Friend Sub New(manager As Application, noLoadData As Boolean)
		MyBase.New(manager, noLoadData)
	End Sub

	''' <inheritdoc/>
	Friend Sub New(ByVal application As Application, ByVal filterExpression As String, ByVal sort As String)
		' Passes Nothing in the list position together with the filter and sort; the filter-only
		' overload below passes an empty sort instead.
		MyBase.New(application, Nothing, filterExpression, sort)
	End Sub

	''' <inheritdoc/>
	Friend Sub New(ByVal application As Application, ByVal filterExpression As String)
		MyBase.New(application, Nothing, filterExpression, "")
	End Sub

	''' <inheritdoc/>
	Friend Sub New(ByVal application As Application, ByVal getList As Func(Of IEnumerable(Of CustomField)), ByVal sort As String, sourceList As CustomFields)
		MyBase.New(application, getList, sort, sourceList)
	End Sub

	''' <inheritdoc/>
	Friend Sub New(ByVal application As Application, ByVal getList As Func(Of IEnumerable(Of CustomField)), sourceList As CustomFields)
		' Same as the overload above with an empty sort string.
		MyBase.New(application, getList, "", sourceList)
	End Sub

#End Region

#Region "Properties"

	Public ReadOnly Property ItemById(byval id as integer) as CustomField Implements ICustomFields.ItemById
		Get
			' Goes through FindById, so id 0 yields Nothing.
			Return FindById(id)
		End Get
	End Property

	Public Shadows ReadOnly Property ItemByName(byVal name as string) as CustomField Implements ICustomFields.ItemByName
		Get
			return FindByName(name)
		End Get
	End Property

	Private Shadows Function FindById(ByVal id As Integer) As CustomField
		' 0 is the Id fallback for rows without a number, so it is rejected rather than matched
		' against such rows.
		If (id = 0) Then Return Nothing

		' Linear scan; if Ids repeat, the first row in enumeration order wins.
		For Each recent As CustomField In Me
			If recent.Id = id Then Return recent
		Next

		Return Nothing
	End Function

	Private Shadows Function FindByName(ByVal name As String) As CustomField
		' The IsNullOrEmpty test alone already covers Nothing; an empty name never matches.
		If (name Is Nothing) OrElse String.IsNullOrEmpty(name) Then Return Nothing

		For Each recent As CustomField In Me
			' Ordinal comparison, so case matters: "Gewicht" does not find "gewicht".
			If String.Equals(recent.Name, name, StringComparison.Ordinal) Then Return recent
		Next

		Return Nothing
	End Function

	Private ReadOnly Property ICustomFields_Item(ByVal index As Integer) As CustomField Implements ICustomFields.Item
		Get
			' Positional access through the base default indexer.
			Return Me(index)
		End Get
	End Property

	Private ReadOnly Property ICustomFields_Count As Integer Implements ICustomFields.Count
		Get
			Return Me.Count
		End Get
	End Property

#Region " Explicit definitions (explizite Definitionen) "

	''' <inheritdoc cref="Table(Of CustomField, Application).Manager"/>
	<Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine &
				 "Please use the ""Manager"" property from now on!")>
	<Browsable(False)>
	<[ReadOnly](True)>
	Public Shadows ReadOnly Property Application As Application Implements ICustomFields.Application
		Get
			Return MyBase.Manager
		End Get
	End Property

#End Region

#End Region

#Region "Methods"

	Private Sub Add(ByVal customField As CustomField) Implements ICustomFields.Add
		MyBase.Add(customField)
	End Sub

	Private Shadows Sub Remove(customField As CustomField) Implements ICustomFields.Remove
		MyBase.Remove(customField)
	End Sub

	''' <inheritdoc/>
	Public Function ItemByPk(ByVal key As String) As CustomField Implements ICustomFields.ItemByPk
		' An empty table returns Nothing at once; otherwise the result is the first row whose Key
		' equals key, or Nothing.
		If Me.Count <= 0 Then Return Nothing
		' The shared Object.Equals compares the two strings by value, and treats two Nothing
		' values as equal.
		Return (From itm In Me Where Equals(itm.Key, key)).FirstOrDefault
	End Function

	''' <inheritdoc/>
	Public Function ItemByUk(ByVal id As Integer) As CustomField Implements ICustomFields.ItemByUk
		If Me.Count <= 0 Then Return Nothing
		' Unlike ItemById, id 0 is not rejected: ItemByUk(0) returns a row whose Id reads 0,
		' whereas ItemById(0) returns Nothing.
		Return (From itm In Me Where Equals(itm.Id, id)).FirstOrDefault
	End Function

	Private Shadows Sub Requery() Implements ICustomFields.Requery
		MyBase.Requery()
	End Sub

	Private Shadows Function Save() As Boolean Implements ICustomFields.Save
		' The interface's parameterless Save always calls the base overload with False.
		Return MyBase.Save(False)
	End Function

	Private Function ICustomFields_GetEnumerator() As System.Collections.IEnumerator Implements ICustomFields.GetEnumerator
		' Enumerates the same rows as the For Each loops above.
		Return Me.GetEnumerator()
	End Function

#End Region

End Class
