' Represents one row of the depreciation and notification plan table as an entity object, usable
' from .NET and, through IDepreciationPlan, from COM. Each mapped property reads its value with
' GetRowValue, falling back to a default (empty string, 0, 0.0 or 1 January 1900), and writes with
' SetRowValue, addressing the value by the property's own name. Computed properties derive display
' values: a plus/minus state marker, the method name looked up in the manager's
' DepreciationMethodNames, and a period taken from the frequency key. Whenever AssetId changes,
' the private string column AssedIdStr is kept in step with it.
Option Explicit On

Imports System.Data
Imports System.ComponentModel.DataAnnotations


<Runtime.InteropServices.ComVisible(True)>
<Runtime.InteropServices.ClassInterface(Runtime.InteropServices.ClassInterfaceType.None)>
<Runtime.InteropServices.ComDefaultInterface(GetType(IDepreciationPlan))>
<Runtime.InteropServices.Guid("F2028B71-3C3E-4D9A-8BDD-C7B76DCD30C6")>
<ComponentModel.DisplayName("Abschreibungs- und Mitteilungsplanungen")>
<ComponentModel.Description("Tabelle: anl_auf")>
<Ixtelix.Data.GridEditable(False)>
<Ixtelix.Data.EntityClassMetadata(TableName:="anl_auf", DataTableName:="DepreciationPlans", ConflictOption:=System.Data.ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class DepreciationPlan
	Inherits Data.DataRowObject(Of Application)
	Implements IDepreciationPlan

	''' <summary>
	''' Yields "+" only when State equals DepreciationPlanState.active; any other value gives "-".
	''' </summary>
	Public ReadOnly Property StateAsString As String
		Get
			If State = DepreciationPlanState.active Then Return "+" Else Return "-"
		End Get
	End Property

	''' <summary>
	''' Resolves the stored method key through the manager's DepreciationMethodNames. FindByKey
	''' returns Nothing for an empty or unknown key, the ?. operator then yields Nothing instead of
	''' throwing, and If turns that into an empty string.
	''' </summary>
	Public Overloads ReadOnly Property DepreciationMethod As String
		Get
			Return If(Manager.DepreciationMethodNames.FindByKey(Me.DepreciationMethodKey)?.Name, "")
		End Get
	End Property

	''' <summary>
	''' Only the first character of the frequency key counts. Val converts it to a number, so "1_D"
	''' gives 1 and a leading letter gives 0, while an empty or whitespace-only key falls back to 1.
	''' The implicit narrowing of Val's Double to Integer relies on Option Strict being off for this
	''' file.
	''' </summary>
	Public Overloads ReadOnly Property Period As Integer
		Get
			If String.IsNullOrWhiteSpace(Me.FrequencyKey) Then
				Return 1
			Else
				Return Val(Me.FrequencyKey(0))
			End If
		End Get
	End Property

	''' <summary>
	''' Writes AssetId as text into AssedIdStr before raising the base notification, so both columns
	''' agree by the time listeners hear of the change. For example, an AssetId of 13245 stores
	''' "13245".
	''' </summary>
	Protected Overrides Sub OnPropertyChanged(propertyName As String)
		Select Case propertyName
			Case NameOf(AssetId)
				AssedIdStr = AssetId.ToString()
		End Select
		MyBase.OnPropertyChanged(propertyName)
	End Sub

	''' <summary>
	''' These three overrides return True without doing any work: no related data is deleted or
	''' saved along with the plan, and validation never rejects it.
	''' </summary>
	Protected Overrides Function DeleteReferenceData() As Boolean
		Return True
	End Function

	Protected Overrides Function SaveReferenceData() As Boolean
		Return True
	End Function

	Protected Overrides Function Validating() As Boolean
		Return True
	End Function

	''' <summary>
	''' Read-only primary key of at most 50 characters. Like every mapped property, it passes its
	''' own name through NameOf to the row accessors, so renaming the property changes the name they
	''' receive.
	''' </summary>
	<ComponentModel.DisplayName("Key"), DisplayAttribute(Description:="F_12_13245_9000", AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_key", Usage:=Data.Usage.ImportExport, MaxLength:=50, IsPrimaryKey:=True)>
	<ComponentModel.Description("Feld: aauf_key. F_12_13245_9000")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public ReadOnly Property Key As String Implements IDepreciationPlan.Key
		Get
			Return GetRowValue(Of String)(NameOf(Key), "")
		End Get
	End Property

	''' <summary>
	''' Stored as a text code of at most five characters. Booking.ConvertEventType maps between that
	''' code and BookingEventType in both directions, and a missing value reaches it as an empty
	''' string.
	''' </summary>
	<ComponentModel.DisplayName("Auftragsart"), DisplayAttribute(Description:="""C=Columna-Abschreibung; F=Fibu-Abschreibung; B=Bebu-Abschreibung; M=Mitteilung; W=Wartung""", AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_art", Usage:=Data.Usage.ImportExport, MaxLength:=5, IsUnique:=True)>
	<ComponentModel.Description("Feld: aauf_art. ""C=Columna-Abschreibung; F=Fibu-Abschreibung; B=Bebu-Abschreibung; M=Mitteilung; W=Wartung""")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public Property Type As BookingEventType Implements IDepreciationPlan.Type
		Get
			Return Booking.ConvertEventType(GetRowValue(Of String)(NameOf(Type), ""))
		End Get
		Set(value As BookingEventType)
			SetRowValue(NameOf(Type), Booking.ConvertEventType(value))
		End Set
	End Property

	''' <summary>
	''' Integer asset number. OnPropertyChanged copies it into AssedIdStr whenever it changes.
	''' </summary>
	<ComponentModel.DisplayName("Nummervon(Anlagenummer, aauf_str)"), DisplayAttribute(Description:="13245 [astr_str]", AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_strn", Usage:=Data.Usage.ImportExport, IsUnique:=True)>
	<ComponentModel.Description("Feld: aauf_strn. 13245")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public Property AssetId As Integer Implements IDepreciationPlan.AssetId
		Get
			Return GetRowValue(Of Integer)(NameOf(AssetId), 0)
		End Get
		Set(value As Integer)
			SetRowValue(NameOf(AssetId), value)
		End Set
	End Property

	''' <summary>
	''' Read-only number marked unique; it returns 0 when no value is set.
	''' </summary>
	<ComponentModel.DisplayName("Nummer"), DisplayAttribute(Description:="9000", AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_num", Usage:=Data.Usage.ImportExport, IsUnique:=True)>
	<ComponentModel.Description("Feld: aauf_num. 9000")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public ReadOnly Property Id As Integer Implements IDepreciationPlan.Id
		Get
			Return GetRowValue(Of Integer)(NameOf(Id), 0)
		End Get
	End Property

	''' <summary>
	''' Date columns return 1 January 1900 when no value is present, so an unset date reads as that
	''' date, never as Nothing.
	''' </summary>
	<ComponentModel.DisplayName("Start-Datum"), DisplayAttribute(Description:="08.02.1997", AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_dat1", Usage:=Data.Usage.ImportExport)>
	<ComponentModel.Description("Feld: aauf_dat1. 08.02.1997")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public Property StartDate As Date Implements IDepreciationPlan.StartDate
		Get
			Return GetRowValue(Of Date)(NameOf(StartDate), #1/1/1900#)
		End Get
		Set(value As Date)
			SetRowValue(NameOf(StartDate), value)
		End Set
	End Property

	<ComponentModel.DisplayName("End-Datum"), DisplayAttribute(Description:="08.02.1998", AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_dat2", Usage:=Data.Usage.ImportExport)>
	<ComponentModel.Description("Feld: aauf_dat2. 08.02.1998")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public Property EndDate As Date Implements IDepreciationPlan.EndDate
		Get
			Return GetRowValue(Of Date)(NameOf(EndDate), #1/1/1900#)
		End Get
		Set(value As Date)
			SetRowValue(NameOf(EndDate), value)
		End Set
	End Property

	<ComponentModel.DisplayName("Zeitpunkt der letzten Ausführung"), DisplayAttribute(Description:="22.02.1996", AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_vzpkt", Usage:=Data.Usage.ImportExport)>
	<ComponentModel.Description("Feld: aauf_vzpkt. 22.02.1996")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public Property LastExecutionDate As Date Implements IDepreciationPlan.LastExecutionDate
		Get
			Return GetRowValue(Of Date)(NameOf(LastExecutionDate), #1/1/1900#)
		End Get
		Set(value As Date)
			SetRowValue(NameOf(LastExecutionDate), value)
		End Set
	End Property

	<ComponentModel.DisplayName("nächster Zeitpunkt für Ausführung"), DisplayAttribute(Description:="22.02.1997", AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_zpkt", Usage:=Data.Usage.ImportExport)>
	<ComponentModel.Description("Feld: aauf_zpkt. 22.02.1997")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public Property NextExecutionDate As Date Implements IDepreciationPlan.NextExecutionDate
		Get
			Return GetRowValue(Of Date)(NameOf(NextExecutionDate), #1/1/1900#)
		End Get
		Set(value As Date)
			SetRowValue(NameOf(NextExecutionDate), value)
		End Set
	End Property

	''' <summary>
	''' Free-text frequency key of up to 20 characters. Only its first character feeds Period.
	''' </summary>
	<ComponentModel.DisplayName("Häufigkeit"), DisplayAttribute(Description:="1_D [dhau_key]", AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_hau", Usage:=Data.Usage.ImportExport, MaxLength:=20)>
	<ComponentModel.Description("Feld: aauf_hau. 1_D [dhau_key]")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public Property FrequencyKey As String Implements IDepreciationPlan.FrequencyKey
		Get
			Return GetRowValue(Of String)(NameOf(FrequencyKey), "")
		End Get
		Set(value As String)
			SetRowValue(NameOf(FrequencyKey), value)
		End Set
	End Property

	<ComponentModel.DisplayName("Anlageauftragstext"), DisplayAttribute(Description:="Kaminfeger Meldung hinterlassen", AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_text", Usage:=Data.Usage.ImportExport, MaxLength:=250)>
	<ComponentModel.Description("Feld: aauf_text. Kaminfeger Meldung hinterlassen")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public Property Text As String Implements IDepreciationPlan.Text
		Get
			Return GetRowValue(Of String)(NameOf(Text), "")
		End Get
		Set(value As String)
			SetRowValue(NameOf(Text), value)
		End Set
	End Property

	''' <summary>
	''' This key is matched exactly by FindByKey in DepreciationMethodNames to produce the
	''' DepreciationMethod display name.
	''' </summary>
	<ComponentModel.DisplayName("Abschreibungsmethode"), DisplayAttribute(Description:="Abschreibungsmethoden-Key aus der Tabelle: [anl_azuo]. [azuo_key]", AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_ame", Usage:=Data.Usage.ImportExport, MaxLength:=50)>
	<ComponentModel.Description("Feld: aauf_ame. Abschreibungsmethoden-Key aus der Tabelle: [anl_azuo]. [azuo_key]")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public Property DepreciationMethodKey As String Implements IDepreciationPlan.DepreciationMethodKey
		Get
			Return GetRowValue(Of String)(NameOf(DepreciationMethodKey), "")
		End Get
		Set(value As String)
			SetRowValue(NameOf(DepreciationMethodKey), value)
		End Set
	End Property

	<ComponentModel.DisplayName("Kontonummer1 (ER) für Sesam Fibu"), DisplayAttribute(Description:="Konto für Fibu aus Tabelle anl_kpl.Key", AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_kon1", Usage:=Data.Usage.ImportExport, MaxLength:=50)>
	<ComponentModel.Description("Feld: aauf_kon1. Konto für Fibu aus Tabelle anl_kpl.Key")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public Property AccountNr As String Implements IDepreciationPlan.AccountNr
		Get
			Return GetRowValue(Of String)(NameOf(AccountNr), "")
		End Get
		Set(value As String)
			SetRowValue(NameOf(AccountNr), value)
		End Set
	End Property

	''' <summary>
	''' Plain integer flag that StateAsString compares with DepreciationPlanState.active.
	''' </summary>
	<ComponentModel.DisplayName("Disabled/Enabled"), DisplayAttribute(Description:="""1=eingeschaltet; 0=ausgeschaltet""", AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_exe", Usage:=Data.Usage.ImportExport)>
	<ComponentModel.Description("Feld: aauf_exe. ""1=eingeschaltet; 0=ausgeschaltet""")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public Property State As Integer Implements IDepreciationPlan.State
		Get
			Return GetRowValue(Of Integer)(NameOf(State), 0)
		End Get
		Set(value As Integer)
			SetRowValue(NameOf(State), value)
		End Set
	End Property

	''' <summary>
	''' Amount stored as Double; it reads as 0.0 when no value is set.
	''' </summary>
	<ComponentModel.DisplayName("Abschreibungsausgangswert"), DisplayAttribute(Description:="45'000", AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_anfwert", Usage:=Data.Usage.ImportExport)>
	<ComponentModel.Description("Feld: aauf_anfwert. 45'000")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public Property DepreciationValue As Double Implements IDepreciationPlan.DepreciationValue
		Get
			Return GetRowValue(Of Double)(NameOf(DepreciationValue), 0.0)
		End Get
		Set(value As Double)
			SetRowValue(NameOf(DepreciationValue), value)
		End Set
	End Property

	<ComponentModel.DisplayName("Abschreibungsplan Typ"), DisplayAttribute(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_typ", Usage:=Data.Usage.ImportExport)>
	<ComponentModel.Description("Feld: aauf_typ. 0 = Anlage spezifisch 1=Anlage vererbt 2=Gruppenvater 3=Gruppeabschreibungsplan - vererbt")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public Property DepreciationType As Integer Implements IDepreciationPlan.DepreciationType
		Get
			Return GetRowValue(Of Integer)(NameOf(DepreciationType), 0)
		End Get
		Set(value As Integer)
			SetRowValue(NameOf(DepreciationType), value)
		End Set
	End Property

	''' <summary>
	''' Holds the Key of another plan entry, up to 50 characters. No member of this class follows
	''' the reference.
	''' </summary>
	<ComponentModel.DisplayName("Referenz zu Vatereintrag (Vererbung) ~ aauf_key")>
	<DisplayAttribute(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_ref", Usage:=Data.Usage.ImportExport, MaxLength:=50)>
	<System.ComponentModel.Description("Feld: aauf_ref")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public Property ParentReference As String Implements IDepreciationPlan.ParentReference
		Get
			Return GetRowValue(Of String)(NameOf(ParentReference), "")
		End Get
		Set(value As String)
			SetRowValue(NameOf(ParentReference), value)
		End Set
	End Property

	<ComponentModel.DisplayName("Budgetbuchungen aktivieren"), DisplayAttribute(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_budget", Usage:=Data.Usage.ImportExport)>
	<ComponentModel.Description("Feld: aauf_budget. 0 = inaktiv 1 = Für diesen Plan werden Budgetbuchungen erstellt")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Public Property Budget As Integer Implements IDepreciationPlan.Budget
		Get
			Return GetRowValue(Of Integer)(NameOf(Budget), 0)
		End Get
		Set(value As Integer)
			SetRowValue(NameOf(Budget), value)
		End Set
	End Property

	''' <summary>
	''' Private string copy of AssetId, written within this class only by OnPropertyChanged. It
	''' still carries mapping metadata for its own column.
	''' </summary>
	<ComponentModel.DisplayName("Anlagestr - Nummer")>
	<DisplayAttribute(AutoGenerateField:=True, AutoGenerateFilter:=True)>
	<Data.EntityMemberMetadata(FieldName:="aauf_str", Usage:=Data.Usage.ImportExport, MaxLength:=50)>
	<System.ComponentModel.Description("Feld: aauf_str. 13245 [astr_str]")>
	<Editable(True)>
	<ComponentModel.Browsable(True)>
	Private Property AssedIdStr As String
		Get
			Return GetRowValue(Of String)(NameOf(AssedIdStr), "")
		End Get
		Set(value As String)
			SetRowValue(NameOf(AssedIdStr), value)
		End Set
	End Property

	''' <summary>
	''' Obsolete alias that returns Manager, the same object the DepreciationMethod lookup uses.
	''' </summary>
	<Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & "Please use the ""Manager"" property from now on!")>
	<ComponentModel.Browsable(False)>
	<ComponentModel.ReadOnly(True)>
	Public ReadOnly Property Application As Application Implements IDepreciationPlan.Application
		Get
			Return Me.Manager
		End Get
	End Property

	''' <summary>
	''' Returns the entity itself as a browsable, read-only property.
	''' </summary>
	<ComponentModel.Browsable(True)>
	<ComponentModel.ReadOnly(True)>
	Public ReadOnly Property Myself As DepreciationPlan
		Get
			Return Me
		End Get
	End Property

End Class
