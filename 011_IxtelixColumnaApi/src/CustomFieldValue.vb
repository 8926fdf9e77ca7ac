' Wraps one row of the anl_inv table: the value entered for one custom inventory field on one
' structure record. AttachmentId ties the row to the structure number, and CustomFieldId ties it
' to CustomField.Id. Four typed columns hold the value, and the definition's type code says which
' one applies. Properties read and write the row by property name through GetRowValue and
' SetRowValue with a fallback. The class is exposed to COM through ICustomFieldValue.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.InteropServices
Imports Ixtelix.Columna.Dal
Imports Ixtelix.Data

''' <summary>
''' Das Element <see cref="CustomFieldValue"/> mit seinen Eigenschaften.
''' </summary>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(ICustomFieldValue))>
<Guid("F8827676-EA7E-497E-9918-E375F17B2253")>
<DisplayName("Zusätzliche Inventardaten der Anlagen")>
<Description("Tabelle: anl_inv")>
<EntityClassMetadata(TableName:="anl_inv", DataTableName:="CustomFieldsValues", FilteringOnServer:=False, ConflictOption:=ConflictOption.OverwriteChanges)>
<GridEditable(False)>
Public Class CustomFieldValue
	Inherits DataRowObject(Of Application)
	Implements ICustomFieldValue

	''' <summary>Initialisiert eine neue <see cref="CustomFieldValue"/>-Definition.</summary>
	Public Sub New()

	End Sub

#Region " Properties... "

	''' <inheritdoc/>
	<DisplayName("Key")>
	<Description("Feld: ainv_key. 1_456_23")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="1_456_23")>
	<EntityMemberMetadata(FieldName:="ainv_key", IsPrimaryKey:=True, Usage:=Usage.Selection, MaxLength:=50)>
	<Browsable(True)>
	<Editable(True)>
	Public ReadOnly Property Key As String Implements ICustomFieldValue.Key
		Get
			' Primary key, read-only like CustomField.Key; empty string when absent.
			Return GetRowValue(Of String)("Key", "")
		End Get
	End Property

	''' <inheritdoc/>
	<DisplayName("Anlagestruktur-Nummer (astr_str)")>
	<Description("Feld: ainv_str. 456")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="456")>
	<EntityMemberMetadata(FieldName:="ainv_str", Usage:=Usage.Selection, IsUnique:=True)>
	<Browsable(True)>
	<Editable(True)>
	Public Property AttachmentId() As Integer Implements ICustomFieldValue.AttachmentId
		Get
			' Structure number the value belongs to; 0 when unset.
			Return GetRowValue(Of Integer)("AttachmentId", 0)
		End Get
		Set(ByVal value As Integer)
			SetRowValue(Of Integer)("AttachmentId", value)
		End Set
	End Property

	''' <inheritdoc/>
	<DisplayName("Eingabefeld-Nummer (ainvdef_num)")>
	<Description("Feld: ainv_num. 23")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="23")>
	<EntityMemberMetadata(FieldName:="ainv_num", Usage:=Usage.Selection, IsUnique:=True)>
	<Browsable(True)>
	<Editable(True)>
	Public Property CustomFieldId() As Integer Implements ICustomFieldValue.CustomFieldId
		Get
			' Matches CustomField.Id (ainvdef_num), not CustomField.Key, so CustomFields.ItemById
			' or ItemByUk finds the definition for this value.
			Return GetRowValue(Of Integer)("CustomFieldId", 0)
		End Get
		Set(ByVal value As Integer)
			SetRowValue(Of Integer)("CustomFieldId", value)
		End Set
	End Property

	''' <inheritdoc/>
	<DisplayName("Eingabewert wenn Typ (ainvdef_typ) =1 (String)")>
	<Description("Feld: ainv_wertstr. rund")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="rund")>
	<EntityMemberMetadata(FieldName:="ainv_wertstr", Usage:=Usage.Selection, MaxLength:=50)>
	<Browsable(True)>
	<Editable(True)>
	Public Property InputValueString() As String Implements ICustomFieldValue.InputValueString
		Get
			' Used when the definition's type is 1 (String); the four value columns are
			' independent, so setting one leaves the others as they were.
			Return GetRowValue(Of String)("InputValueString", "")
		End Get
		Set(ByVal value As String)
			SetRowValue(Of String)("InputValueString", value)
		End Set
	End Property

	''' <inheritdoc/>
	<DisplayName("Eingabewert wenn Typ (ainvdef_typ) =2 (Long)")>
	<Description("Feld: ainv_wertlong. 45678")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="45678")>
	<EntityMemberMetadata(FieldName:="ainv_wertlong", Usage:=Usage.Selection)>
	<Browsable(True)>
	<Editable(True)>
	Public Property InputValueInteger() As Integer Implements ICustomFieldValue.InputValueInteger
		Get
			' Type 2 value, held here as a 32-bit Integer; 0 when unset.
			Return GetRowValue(Of Integer)("InputValueInteger", 0)
		End Get
		Set(ByVal value As Integer)
			SetRowValue(Of Integer)("InputValueInteger", value)
		End Set
	End Property

	''' <inheritdoc/>
	<DisplayName("Eingabewert wenn Typ (ainvdef_typ) =3 (Single)")>
	<Description("Feld: ainv_wertdbl. 1456.7867")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="1456.7867")>
	<EntityMemberMetadata(FieldName:="ainv_wertdbl", Usage:=Usage.Selection)>
	<Browsable(True)>
	<Editable(True)>
	Public Property InputValueDouble() As Double Implements ICustomFieldValue.InputValueDouble
		Get
			' Type 3 value, held as a Double like CustomField's numeric limits, so it can be
			' compared directly with InputLoverLimit and InputUpperLimit.
			Return GetRowValue(Of Double)("InputValueDouble", 0.0)
		End Get
		Set(ByVal value As Double)
			SetRowValue(Of Double)("InputValueDouble", value)
		End Set
	End Property

	''' <inheritdoc/>
	<DisplayName("Eingabewert wenn Typ (ainvdef_typ) =4 (Datetime)")>
	<Description("Feld: ainv_wertdatetime. 12.04.2001")>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="12.04.2001")>
	<EntityMemberMetadata(FieldName:="ainv_wertdatetime", Usage:=Usage.Selection)>
	<Browsable(True)>
	<Editable(True)>
	Public Property InputValueDateTime() As Date Implements ICustomFieldValue.InputValueDateTime
		Get
			' Type 4 value; the fallback 1900-01-01 is the same date CustomField uses as its
			' default lower date limit.
			Return GetRowValue(Of Date)("InputValueDateTime", New Date(1900, 1, 1, 0, 0, 0))
		End Get
		Set(ByVal value As Date)
			SetRowValue(Of Date)("InputValueDateTime", value)
		End Set
	End Property

#Region " Explicit definitions (explizite Definitionen) "

	''' <inheritdoc cref="DataRowObject(Of Application).Manager"/>
	<Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine &
				  "Please use the ""Manager"" property from now on!")>
	<Browsable(False)>
	<[ReadOnly](True)>
	Public Shadows ReadOnly Property Application As Application Implements ICustomFieldValue.Application
		Get
			' Obsolete alias that returns the base Manager.
			Return MyBase.Manager
		End Get
	End Property

	''' <summary>
	''' Exposes the instance itself as a browsable read-only property for grids and bindings.
	''' </summary>
	<Browsable(True)>
	<[ReadOnly](True)>
	Public Shadows ReadOnly Property Myself As CustomFieldValue
		Get
			Return Me
		End Get
	End Property

#End Region

#End Region

#Region " Methods, Events... "

	''' <summary>
	''' Writes no dependent data and reports success.
	''' </summary>
	Protected Overrides Function SaveReferenceData() As Boolean
		Return True
	End Function

	''' <summary>
	''' Deletes no dependent data and reports success.
	''' </summary>
	Protected Overrides Function DeleteReferenceData() As Boolean
		Return True
	End Function

	''' <summary>
	''' Returns True without checking the value against the definition's type or limits.
	''' </summary>
	Protected Overrides Function Validating() As Boolean
		Return True
	End Function

#End Region

End Class
