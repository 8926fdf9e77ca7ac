' Wraps one row of the anl_invdef table as the definition of a custom inventory input: a name, a
' type code, a length, a required flag, numeric and date limits, an order index, a parent group
' key and a reference to a parent definition. Each stored property reads and writes the underlying
' row by property name through GetRowValue and SetRowValue, passing a fallback value for reads.
' TypeAsString, InputLower and InputUpper build display text from Type and the limit columns.
' ParentGroupName resolves ParentKey against the manager's group list. The object is exposed to
' COM through ICustomField.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.InteropServices
Imports Ixtelix.Columna.Dal
Imports Ixtelix.Data

''' <summary>
''' Das Element <see cref="CustomField"/> mit seinen Eigenschaften.
''' </summary>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(ICustomField))>
<Guid("5A277B01-AA6E-428A-9E23-FB70BA4700CB")>
<DisplayName("Definition von zusätzlichen Inventar-Eingaben")>
<Description("Tabelle: anl_invdef")>
<EntityClassMetadata(TableName:="anl_invdef", DataTableName:="CustomFields", FilteringOnServer:=False, ConflictOption:=ConflictOption.OverwriteChanges)>
<GridEditable(False)>
Public Class CustomField
	Inherits DataRowObject(Of Application)
	Implements ICustomField

#Region " Properties... "

	''' <inheritdoc/>
	<DisplayName("Key")>
	<Description("Feld: ainvdef_key. 1_23")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="1_23")>
	<EntityMemberMetadata(FieldName:="ainvdef_key", IsPrimaryKey:=True, Usage:=Usage.Selection, MaxLength:=50)>
	<Browsable(True)>
	<Editable(True)>
	Public ReadOnly Property Key As String Implements ICustomField.Key
		Get
			' Read-only because it is the primary key; the empty string is the fallback handed to
			' GetRowValue.
			Return GetRowValue(Of String)("Key", "")
		End Get
	End Property

	''' <inheritdoc/>
	<DisplayName("Laufnummer")>
	<Description("Feld: ainvdef_num. 23")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="23")>
	<EntityMemberMetadata(FieldName:="ainvdef_num", Usage:=Usage.Selection, IsUnique:=True)>
	<Browsable(True)>
	<Editable(True)>
	Public ReadOnly Property Id As Integer Implements ICustomField.Id
		Get
			' The unique number that CustomFieldValue.CustomFieldId points to;
			' CustomFields.FindById treats 0, the fallback here, as no id at all.
			Return GetRowValue(Of Integer)("Id", 0)
		End Get
	End Property

	''' <inheritdoc/>
	<DisplayName("Bezeichnung des Eingabefeldes")>
	<Description("Feld: ainvdef_bez. Gewicht")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="Gewicht")>
	<EntityMemberMetadata(FieldName:="ainvdef_bez", Usage:=Usage.Selection, MaxLength:=50)>
	<Browsable(True)>
	<Editable(True)>
	Public Property Name As String Implements ICustomField.Name
		Get
			Return GetRowValue(Of String)("Name", "")
		End Get
		Set(ByVal value As String)
			SetRowValue(Of String)("Name", value)
		End Set
	End Property

	''' <inheritdoc/>
	<DisplayName("Typ 1=String, 2=Long, 3=Single, 4=Datetime")>
	<Description("Feld: ainvdef_typ. 3")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="3")>
	<EntityMemberMetadata(FieldName:="ainvdef_typ", Usage:=Usage.Selection)>
	<Browsable(True)>
	<Editable(True)>
	Public Property Type As Integer Implements ICustomField.Type
		Get
			Return GetRowValue(Of Integer)("Type", 0)
		End Get
		Set(ByVal value As Integer)
			SetRowValue(Of Integer)("Type", value)
		End Set
	End Property

	''' <summary>Type als Bezeichnung in Klartext</summary>
	Public ReadOnly Property TypeAsString As String
		Get
			' Only the four CustomFieldType members are mapped, and cftValuta is shown as "Double"
			' to match the Double-typed limit and value columns; any other stored code yields an
			' empty string.
			Select Case Type
				Case CustomFieldType.cftString
					Return "String"
				Case CustomFieldType.cftInteger
					Return "Integer"
				Case CustomFieldType.cftValuta
					Return "Double"
				Case CustomFieldType.cftDate
					Return "Date"
				Case Else
					Return ""
			End Select
		End Get
	End Property

	''' <summary>Untere Grenze der Eingabe als Text</summary>
	Public ReadOnly Property InputLower As String
		Get
			' Both numeric types share the Double limit column, so an integer field with lower
			' limit 350.75 still shows "350.75", with the decimal separator taken from the current
			' culture; text fields and unknown types get an empty string.
			If Type = CustomFieldType.cftInteger Or Type = CustomFieldType.cftValuta Then
				Return InputLoverLimit.ToString()
			ElseIf Type = CustomFieldType.cftDate Then
				' ToShortDateString follows the current culture's short date pattern; with no
				' stored date the 1900-01-01 fallback is formatted.
				Return DateInputLowerLimit.ToShortDateString()
			Else
				Return ""
			End If
		End Get
	End Property

	''' <summary>Obere Grenze der Eingabe als Text</summary>
	Public ReadOnly Property InputUpper As String
		Get
			' Mirrors InputLower; with no stored upper limit the fallback 1000000000.0 is shown as
			' "1000000000".
			If Type = CustomFieldType.cftInteger Or Type = CustomFieldType.cftValuta Then
				Return InputUpperLimit.ToString()
			ElseIf Type = CustomFieldType.cftDate Then
				' An unset upper date shows the 2099-01-01 fallback.
				Return DateInputUpperLimit.ToShortDateString()
			Else
				Return ""
			End If
		End Get
	End Property

	''' <inheritdoc/>
	<DisplayName("Eingabelänge (nur für Strings)")>
	<Description("Feld: ainvdef_feldl. 35")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="35")>
	<EntityMemberMetadata(FieldName:="ainvdef_feldl", Usage:=Usage.Selection)>
	<Browsable(True)>
	<Editable(True)>
	Public Property InputLength As Integer Implements ICustomField.InputLength
		Get
			' Per its display name it only matters for string fields; 0 is the fallback, and
			' nothing in this class enforces the length.
			Return GetRowValue(Of Integer)("InputLength", 0)
		End Get
		Set(ByVal value As Integer)
			SetRowValue(Of Integer)("InputLength", value)
		End Set
	End Property

	''' <inheritdoc/>
	<DisplayName("Eingabe obligatorisch 1=oblig., 0 oder Null = nicht oblig.")>
	<Description("Feld: ainvdef_eingoblig. 1")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="1")>
	<EntityMemberMetadata(FieldName:="ainvdef_eingoblig", Usage:=Usage.Selection)>
	<Browsable(True)>
	<Editable(True)>
	Public Property InputRequired() As Integer Implements ICustomField.InputRequired
		Get
			' Stored as an integer flag rather than a Boolean: 1 means required, and 0 or a
			' missing value means optional, which matches the fallback 0.
			Return GetRowValue(Of Integer)("InputRequired", 0)
		End Get
		Set(ByVal value As Integer)
			SetRowValue(Of Integer)("InputRequired", value)
		End Set
	End Property

	''' <inheritdoc/>
	<DisplayName("Eingabe Untere Grenze (bei Zahlen)")>
	<Description("Feld: ainvdef_lowerlimit. 350.75")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="350.75")>
	<EntityMemberMetadata(FieldName:="ainvdef_lowerlimit", Usage:=Usage.Selection)>
	<Browsable(True)>
	<Editable(True)>
	Public Property InputLoverLimit() As Double Implements ICustomField.InputLoverLimit
		Get
			' Lower numeric bound, shared by integer and Double fields; an unset row reads as a
			' lower bound of zero.
			Return GetRowValue(Of Double)("InputLoverLimit", 0.0)
		End Get
		Set(ByVal value As Double)
			SetRowValue(Of Double)("InputLoverLimit", value)
		End Set
	End Property

	''' <inheritdoc/>
	<DisplayName("Eingabe Obere Grenze (bei Zahlen)")>
	<Description("Feld: ainvdef_upperlimit. 896.4")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="896.4")>
	<EntityMemberMetadata(FieldName:="ainvdef_upperlimit", Usage:=Usage.Selection)>
	<Browsable(True)>
	<Editable(True)>
	Public Property InputUpperLimit() As Double Implements ICustomField.InputUpperLimit
		Get
			' Falls back to 1000000000.0, so together with the lower fallback an unset numeric
			' field reads as the range 0 to one billion.
			Return GetRowValue(Of Double)("InputUpperLimit", 1000000000.0)
		End Get
		Set(ByVal value As Double)
			SetRowValue(Of Double)("InputUpperLimit", value)
		End Set
	End Property

	''' <inheritdoc/>
	<DisplayName("Eingabe Untere Grenze (bei Datum)")>
	<Description("Feld: ainvdef_lowerdate. 01.01.2000")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="01.01.2000")>
	<EntityMemberMetadata(FieldName:="ainvdef_lowerdate", Usage:=Usage.Selection)>
	<Browsable(True)>
	<Editable(True)>
	Public Property DateInputLowerLimit As Date Implements ICustomField.DateInputLowerLimit
		Get
			' With neither date column set, this 1900-01-01 fallback and the 2099-01-01 upper
			' fallback span the reported date range.
			Return GetRowValue(Of Date)("DateInputLowerLimit", New Date(1900, 1, 1, 0, 0, 0))
		End Get
		Set(ByVal value As Date)
			SetRowValue(Of Date)("DateInputLowerLimit", value)
		End Set
	End Property


	''' <inheritdoc/>
	<DisplayName("Eingabe Obere Grenze (bei Datum)")>
	<Description("Feld: ainvdef_upperdate. 01.01.2010")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="01.01.2010")>
	<EntityMemberMetadata(FieldName:="ainvdef_upperdate", Usage:=Usage.Selection)>
	<Browsable(True)>
	<Editable(True)>
	Public Property DateInputUpperLimit() As Date Implements ICustomField.DateInputUpperLimit
		Get
			' Falls back to 2099-01-01; InputUpper formats this value for date fields.
			Return GetRowValue(Of Date)("DateInputUpperLimit", New Date(2099, 1, 1, 0, 0, 0))
		End Get
		Set(ByVal value As Date)
			SetRowValue(Of Date)("DateInputUpperLimit", value)
		End Set
	End Property

	''' <inheritdoc/>
	<DisplayName("Index für die Reihenfolge der Felder")>
	<Description("Feld: ainvdef_index. 200")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="200")>
	<EntityMemberMetadata(FieldName:="ainvdef_index", Usage:=Usage.Selection)>
	<Browsable(True)>
	<Editable(True)>
	Public Property OrderIndex() As Integer Implements ICustomField.OrderIndex
		Get
			' Sort position among the definitions; this class only stores it and does not reorder
			' anything by it.
			Return GetRowValue(Of Integer)("OrderIndex", 0)
		End Get
		Set(ByVal value As Integer)
			SetRowValue(Of Integer)("OrderIndex", value)
		End Set
	End Property

	''' <inheritdoc/>
	<DisplayName("Entspricht astr_vat_x")>
	<Description("Feld: ainvdef_vat")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<EntityMemberMetadata(FieldName:="ainvdef_vat", Usage:=Usage.Selection, MaxLength:=50)>
	<Browsable(True)>
	<Editable(True)>
	Public Property ParentKey() As String Implements ICustomField.ParentKey
		Get
			' Key of the owning group; ParentGroupName compares it with each Group.Key.
			Return GetRowValue(Of String)("ParentKey", "")
		End Get
		Set(ByVal value As String)
			SetRowValue(Of String)("ParentKey", value)
		End Set
	End Property

	''' <summary>
	''' Scans Manager.Groups on every read and returns the name of the first group whose Key equals
	''' ParentKey; when none matches, for example an empty ParentKey with no group keyed "", the
	''' literal "Global" is returned.
	''' </summary>
	Public ReadOnly Property ParentGroupName() As String
		Get
			For Each grp As Group In Me.Manager.Groups
				If grp.Key = ParentKey Then Return grp.Name
			Next
			Return "Global"
		End Get
	End Property

	''' <inheritdoc/>
	<DisplayName("Referenz zu Vatereintrag (Vererbung) ~ainvdef_key")>
	<Description("Feld: ainvdef_ref")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<EntityMemberMetadata(FieldName:="ainvdef_ref", Usage:=Usage.Selection, MaxLength:=50)>
	<Browsable(True)>
	<Editable(True)>
	Public Property Reference() As String Implements ICustomField.Reference
		Get
			' Per its display name this holds another definition's Key that this one inherits
			' from; it is empty when there is none.
			Return GetRowValue(Of String)("Reference", "")
		End Get
		Set(ByVal value As String)
			SetRowValue(Of String)("Reference", value)
		End Set
	End Property

#Region " Explicit definitions (explizite Definitionen) "

	''' <inheritdoc cref="DataRowObject(Of Application).Manager"/>
	<Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine &
			  "Please use the ""Manager"" property from now on!")>
	<Browsable(False)>
	<[ReadOnly](True)>
	Public Shadows ReadOnly Property Application As Application Implements ICustomField.Application
		Get
			' Kept for existing interface callers and returns the same object as Manager.
			Return MyBase.Manager
		End Get
	End Property

	''' <summary>
	''' Exposes the instance itself as a browsable read-only property, so a grid column or binding
	''' can reach the whole object.
	''' </summary>
	<Browsable(True)>
	<[ReadOnly](True)>
	Public Shadows ReadOnly Property Myself As CustomField
		Get
			Return Me
		End Get
	End Property

#End Region

#End Region

#Region " Methods, Events... "

	''' <summary>
	''' Writes no dependent data alongside the definition and reports success.
	''' </summary>
	Protected Overrides Function SaveReferenceData() As Boolean
		Return True
	End Function

	''' <summary>
	''' Deletes no dependent data; this override leaves any CustomFieldValue rows carrying this
	''' definition's Id untouched.
	''' </summary>
	Protected Overrides Function DeleteReferenceData() As Boolean
		Return True
	End Function

	''' <summary>
	''' Returns True without inspecting any property, so the limits, the length and the required
	''' flag are not checked here.
	''' </summary>
	Protected Overrides Function Validating() As Boolean
		Return True
	End Function

#End Region

End Class
