' Maps rows of the ManualMethodValues table, one amount per asset, plan, depreciation method and
' year, to entities exposed to COM through IManualMethodValue. Column properties read and write
' the row by property name through GetRowValue and SetRowValue. The DepreciationMethod and Asset
' navigation properties resolve their Id columns through the manager's collections.
' OnPropertyChanged clears the cached method whenever DepreciationMethodId changes, so the next
' read looks it up again.
Imports Ixtelix.Data
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.ComponentModel.DataAnnotations


<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(IManualMethodValue))>
<Guid("85F2EE16-EA62-42E9-A55F-864AD9DC967A")>
<DisplayName("ManualMethodValues")>
<Description("Tabelle: ManualMethodValues. Speichert die benutzerdefinierten Abschreibungswerte pro Plan, Anlage und Jahr.")>
<GridEditable(False)>
<EntityClassMetadata(TableName:="ManualMethodValues", DataTableName:="ManualMethodValues", ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class ManualMethodValue
	Inherits DataRowObject(Of Application)
	Implements IManualMethodValue

	''' <summary>
	''' Holds the resolved method between reads. Only a DepreciationMethodId change notification
	''' clears it.
	''' </summary>
	Private _depreciationMethod As DepreciationMethod

	Public ReadOnly Property DepreciationMethod As DepreciationMethod
		Get
			' Without a manager neither navigation property can resolve anything, so both return
			' Nothing.
			If Manager Is Nothing Then Return Nothing
			' A lookup that finds nothing leaves the cache at Nothing, so the search repeats on
			' every read until a match exists.
			If _depreciationMethod Is Nothing Then
				_depreciationMethod = Manager.DepreciationMethods.ItemById(DepreciationMethodId)
			End If
			Return _depreciationMethod
		End Get
	End Property

	Public ReadOnly Property Asset As Asset
		Get
			If Manager Is Nothing Then Return Nothing
			' Unlike DepreciationMethod, the asset is not cached. Each read scans Manager.Assets
			' again, so it always reflects the current AssetId.
			Return Manager.Assets.ItemById(AssetId)
		End Get
	End Property

	Protected Overrides Sub OnPropertyChanged(propertyName As String)
		Select Case propertyName
			Case "DepreciationMethodId"
				' Clearing here keeps the cached method in step with the Id column. Without it,
				' DepreciationMethod would keep returning the method for the old Id.
				_depreciationMethod = Nothing
		End Select
		MyBase.OnPropertyChanged(propertyName)
	End Sub

	Protected Overrides Function DeleteReferenceData() As Boolean
		Return True
	End Function

	Protected Overrides Function SaveReferenceData() As Boolean
		Return True
	End Function

	Protected Overrides Function Validating() As Boolean
		' No field is checked, so any combination of Ids, year and amount passes validation.
		Return True
	End Function

	<EntityMemberMetadata(FieldName:="mmv_key", Usage:=Usage.DisplayValue, MaxLength:=50)>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Key")>
	<Description("Feld: mmv_key. Eindeutiger Schlüssel")>
	Public ReadOnly Property Key As String Implements IManualMethodValue.Key
		Get
			Return GetRowValue(Of String)("Key", "")
		End Get
	End Property

	<EntityMemberMetadata(FieldName:="mmv_Id", Usage:=Usage.DisplayValue, IsPrimaryKey:=True)>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Nummer")>
	<Description("Feld: mmv_Id. Fortlaufende Nummer pro Mandant")>
	Public ReadOnly Property Id As Integer Implements IManualMethodValue.Id
		Get
			' Both the primary key (mmv_Id) and Key default to empty values, 0 and "", for a row
			' that has none yet.
			Return GetRowValue(Of Integer)("Id", Nothing)
		End Get
	End Property

	<EntityMemberMetadata(FieldName:="mmv_AssetId", Usage:=Usage.DisplayValue, IsUnique:=True)>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Asset Id")>
	<Description("Feld: mmv_AssetId. Eindeutige Nummer der Anlage aus der Tabelle anl_str Spalte astr_num")>
	Public Property AssetId As Integer Implements IManualMethodValue.AssetId
		Get
			' AssetId, PlanId, DepreciationMethodId and Year each carry IsUnique in their
			' metadata.
			Return GetRowValue(Of Integer)("AssetId", Nothing)
		End Get
		Set(value As Integer)
			SetRowValue(Of Integer)("AssetId", value)
		End Set
	End Property

	<EntityMemberMetadata(FieldName:="mmv_PlanId", Usage:=Usage.DisplayValue, IsUnique:=True)>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Plan Id")>
	<Description("Feld: mmv_PlanId. Abschreibungsplan-Nummer anl_auf.aauf_num")>
	Public Property PlanId As Integer Implements IManualMethodValue.PlanId
		Get
			Return GetRowValue(Of Integer)("PlanId", Nothing)
		End Get
		Set(value As Integer)
			SetRowValue(Of Integer)("PlanId", value)
		End Set
	End Property

	<EntityMemberMetadata(FieldName:="mmv_DepreciationMethodId", Usage:=Usage.DisplayValue, IsUnique:=True)>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Depreciation Method Id")>
	<Description("Feld: mmv_DepreciationMethodId. Abschreibungsmethoden-Nummer anl_abs.aabs_num")>
	Public Property DepreciationMethodId As Integer Implements IManualMethodValue.DepreciationMethodId
		Get
			Return GetRowValue(Of Integer)("DepreciationMethodId", Nothing)
		End Get
		Set(value As Integer)
			SetRowValue(Of Integer)("DepreciationMethodId", value)
		End Set
	End Property

	<EntityMemberMetadata(FieldName:="mmv_Year", Usage:=Usage.DisplayValue, IsUnique:=True)>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Jahr-Nummer")>
	<Description("Feld: mmv_Year. 1., 2. es Abschreibungsjahr")>
	Public Property Year As Integer Implements IManualMethodValue.Year
		Get
			' Year is an ordinal, 1 for the first depreciation year and 2 for the second, not a
			' calendar year.
			Return GetRowValue(Of Integer)("Year", Nothing)
		End Get
		Set(value As Integer)
			SetRowValue(Of Integer)("Year", value)
		End Set
	End Property

	<EntityMemberMetadata(FieldName:="mmv_Amount", Usage:=Usage.DisplayValue)>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("Amount")>
	<Description("Feld: mmv_Amount. Abzuschreibender Betrag oder in Prozent für das angegebene Jahr")>
	Public Property Amount As Double Implements IManualMethodValue.Amount
		Get
			' Per the column description, the amount may be an absolute value or a percentage.
			' This class stores it without converting or range-checking it.
			Return GetRowValue(Of Double)("Amount", Nothing)
		End Get
		Set(value As Double)
			SetRowValue(Of Double)("Amount", value)
		End Set
	End Property

	<EntityMemberMetadata(FieldName:="mmv_AmountLocked", Usage:=Usage.DisplayValue)>
	<Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Editable(True)>
	<Browsable(True)>
	<DisplayName("AmountLocked")>
	<Description("Feld: mmv_AmountLocked. Gibt an ob der Wert gesperrt ist weil Abschreibungsbuchungen vorhanden sind. 1=Gesperrt")>
	Public Property AmountLocked As Integer Implements IManualMethodValue.AmountLocked
		Get
			' The lock flag is only stored here. The Amount setter does not consult it, and 1 is
			' the locked value.
			Return GetRowValue(Of Integer)("AmountLocked", Nothing)
		End Get
		Set(value As Integer)
			SetRowValue(Of Integer)("AmountLocked", value)
		End Set
	End Property

	<Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & "Please use the ""Manager"" property from now on!", False)>
	<Browsable(False)>
	<[ReadOnly](True)>
	Public ReadOnly Property Application As Application Implements IManualMethodValue.Application
		Get
			Return Manager
		End Get
	End Property

	<Browsable(True)>
	<[ReadOnly](True)>
	Public ReadOnly Property Myself As ManualMethodValue
		Get
			Return Me
		End Get
	End Property

End Class
