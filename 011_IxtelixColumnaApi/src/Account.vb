' Wraps rows of the anl_kpl table (Account) and the anl_kb table (AccountRange) as COM-visible
' entity objects built on DataRowObject, with AccountRanges as the Table collection over anl_kb.
' Each property reads or writes a named column of the underlying row through GetRowValue and
' SetRowValue, with a default when the value is absent. Enum-typed columns are stored as integers
' and pass through Converters in both directions. Account validates itself before saving, and can
' be copied or converted to and from PoolAccount. AccountRanges classifies a PoolAccount: it finds
' the first range whose accounting type matches and whose bounds enclose the account's zero-padded
' number, then writes that range's type and subtype onto the account.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.InteropServices
Imports Ixtelix.Data

''' <summary>
''' Account exposes one anl_kpl row, and its Manager is the owning Application. The explicit
''' IBaseAccount members forward to the public IAccount properties, so both interfaces read and
''' write the same row values.
''' </summary>
<ComVisible(True),
 ClassInterface(ClassInterfaceType.None),
 ComDefaultInterface(GetType(IAccount)),
 Guid("0B3D2B40-E637-424A-A967-434933A944B8"),
 DisplayName("Konten pro Geschäftsjahr"),
 Description("Tabelle: anl_kpl"),
 EntityClassMetadata(TableName:="anl_kpl",
                     DataTableName:="Accounts",
                     ConflictOption:=ConflictOption.OverwriteChanges,
                     FilteringOnServer:=False),
 GridEditable(False)>
Public Class Account
    Inherits Ixtelix.Data.DataRowObject(Of Application)
    Implements IBaseAccount
    Implements IAccount

#Region "DataRowObject-Implementierung"
    ''' <summary>
    ''' Initializes a new instance of the <see cref="Account"/> class.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="Account"/> class.
    ''' </summary>
    ''' <param name="dataRow">The data row containing the properties to be exposed.</param>
    ''' <param name="application">The parent instance of <see cref="Application" />.</param>
    Friend Sub New(ByVal dataRow As DataRow, ByVal application As Application)
        ' Hands the row and the owning Application to DataRowObject. Copy and the conversion
        ' operators use the parameterless constructor instead.
        MyBase.New(dataRow, application)
    End Sub

    ''' <summary>
    ''' Checks every rule in turn instead of stopping at the first failure, so each invalid column
    ''' gets its own error through SetColumnError and the caller sees all of them at once. It
    ''' returns False if any check failed. For example, an account with an empty Id and Type None
    ''' collects errors on both Id and Type.
    ''' </summary>
    Protected Overrides Function Validating() As Boolean
        Dim result = True
        ' These two shared settings on GetLabelsMessages are set before any GetLabel call below,
        ' so the lookups use the Columna product number and an empty file name suffix. They stay
        ' in effect for any later GetLabel call.
        Ixtelix.TextTranslation.GetLabelsMessages.ProductNumber = Ixtelix.Ces.Api.Products.Columna
        Ixtelix.TextTranslation.GetLabelsMessages.FileNameSuffix = ""

        'Fibu-Typ
        If AccountingType = AccountingType.None Then
            ' Each message comes from label group 232 with a distinct entry number, and the German
            ' text is passed alongside it.
            SetColumnError(Ixtelix.TextTranslation.GetLabelsMessages.GetLabel(232, 8, "Bitte wählen Sie einen gültigen Fibu-Typ aus!"), "AccountingType")
            result = False
        End If

        'Konto-Nummer
        If String.IsNullOrEmpty(Me.Id) Then
            result = False
            SetColumnError(Ixtelix.TextTranslation.GetLabelsMessages.GetLabel(232, 1, "Bitte geben Sie eine Kontonummer ein!"), "Id")
        End If

        'Konto-Bezeichnung
        If String.IsNullOrEmpty(Me.Name) Then
            result = False
            SetColumnError(Ixtelix.TextTranslation.GetLabelsMessages.GetLabel(232, 2, "Bitte geben Sie eine Kontobezeichnung ein!"), "Name")
        End If

        'Konto-Typ
        If Me.Type = AccountTypes.None Then
            result = False
            SetColumnError(Ixtelix.TextTranslation.GetLabelsMessages.GetLabel(232, 3, "Bitte wählen Sie einen Kontentyp aus!"), "Type")
        End If

        'Konto-Subtyp
        If Me.Type = AccountTypes.CostCenter Then
            ' A subtype is required only for cost centers and cost types. For any other Type,
            ' SubType None is accepted.
            If Me.SubType = AccountSubTypes.None Then
                result = False
                ' The message joins label entries 4 and 5. The cost-type branch below joins
                ' entries 6 and 7 the same way.
                SetColumnError(Ixtelix.TextTranslation.GetLabelsMessages.GetLabel(232, 4, "Bitte wählen Sie noch Haupt-, Hilfs- oder ") & _
                               Ixtelix.TextTranslation.GetLabelsMessages.GetLabel(232, 5, "Vorkostenstelle aus!"), "SubType")
            End If
        ElseIf Me.Type = AccountTypes.CostType Then
            If Me.SubType = AccountSubTypes.None Then
                result = False
                SetColumnError(Ixtelix.TextTranslation.GetLabelsMessages.GetLabel(232, 6, "Bitte wählen Sie noch Aufwand oder Ertrag ") & _
                               Ixtelix.TextTranslation.GetLabelsMessages.GetLabel(232, 7, "aus!"), "SubType")
            End If
        End If

        'Konto-Nummer muss neu sein (unique)
        If Not String.IsNullOrEmpty(Me.Id) AndAlso Me.Manager.Accounts.Exists(Me.Id, Me.AccountingType) Then
            ' Uniqueness is checked only when Id is non-empty, because the empty case was already
            ' reported above. The lookup in Manager.Accounts also passes AccountingType. This
            ' message is a fixed German string rather than a label lookup.
            SetColumnError(String.Format("Das Konto mit der Nummer {0} wurde bereits erstellt.", Me.Id), "Id")
            result = False
        End If

        Return result
    End Function

    ''' <summary>
    ''' Returning True lets the base class finish deleting with no extra reference-data step.
    ''' SaveReferenceData below does the same for saving.
    ''' </summary>
    Protected Overrides Function DeleteReferenceData() As Boolean
        Return True
    End Function

    Protected Overrides Function SaveReferenceData() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Kopiert den Datensatz und liefert eine Kopie davon.
    ''' </summary>
    Public Function Copy() As IBaseAccount Implements IBaseAccount.Copy
        ' Builds a new Account by listing Account's properties through TypeDescriptor and copying
        ' every writable one. Read-only members such as Key, Application and Myself therefore keep
        ' their defaults. AccountingType and Status are excluded by name, so the caller sets the
        ' accounting type on the copy before Validating can accept it.
        Dim record As New Account
        Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(GetType(Account))
        For Each prop As PropertyDescriptor In props
            ' The name comparison ignores case, so a property spelled "status" is skipped as well.
            If prop.IsReadOnly = False AndAlso _
               prop.Name.Equals("AccountingType", StringComparison.OrdinalIgnoreCase) = False AndAlso _
               prop.Name.Equals("Status", StringComparison.OrdinalIgnoreCase) = False Then
                ' Values are copied as the getters return them, so the enum properties pass
                ' through Converters on read and again on write, not as raw column integers.
                prop.SetValue(record, prop.GetValue(Me))
            End If
        Next
        Return record
    End Function

    ''' <summary>
    ''' Konvertierung von einem Datensatz vom Typ <see cref="Account"/> 
    ''' in einen Datensatz vom Typ <see cref="PoolAccount"/>
    ''' </summary>
    ''' <param name="acc"><see cref="Account"/> zum Konvertieren.</param>
    Public Shared Widening Operator CType(ByVal acc As Account) As PoolAccount
        ' Copies the matching property values through CopyPropertyValues, then forces Status to 1
        ' on the new PoolAccount, whatever the source held.
        Dim pa As New PoolAccount
        Ixtelix.Core.TypeExtensions.CopyPropertyValues(acc, pa)
        pa.Status = 1
        Return pa
    End Operator

    ''' <summary>
    ''' Konvertierung von einem Datensatz vom Typ <see cref="PoolAccount"/> 
    ''' in einen Datensatz vom Typ <see cref="Account"/>
    ''' </summary>
    ''' <param name="pa"><see cref="PoolAccount"/> zum Konvertieren.</param>
    Public Shared Narrowing Operator CType(ByVal pa As PoolAccount) As Account
        ' Unlike the widening operator, this direction assigns no Status and only copies values
        ' onto a new Account.
        Dim acc As New Account
        Ixtelix.Core.TypeExtensions.CopyPropertyValues(pa, acc)
        Return acc
    End Operator
#End Region

#Region "IBaseAccount"
    ''' <summary>
    ''' Each explicit IBaseAccount member below delegates to the same-named public property, so
    ''' reads and writes through either interface reach the same row columns.
    ''' </summary>
    Private ReadOnly Property BaseAccount_Key() As String Implements IBaseAccount.Key
        Get
            Return Key
        End Get
    End Property

    Private Property BaseAccount_Id() As String Implements IBaseAccount.Id
        Get
            Return Id
        End Get
        Set(ByVal Value As String)
            Id = Value
        End Set
    End Property

    Private Property BaseAccount_Name() As String Implements IBaseAccount.Name
        Get
            Return Name
        End Get
        Set(ByVal Value As String)
            Name = Value
        End Set
    End Property

    Private Property BaseAccount_Description() As String Implements IBaseAccount.Description
        Get
            Return Description
        End Get
        Set(ByVal Value As String)
            Description = Value
        End Set
    End Property

    Private Property BaseAccount_AccountingType() As AccountingType Implements IBaseAccount.AccountingType
        Get
            Return Me.AccountingType
        End Get
        Set(ByVal Value As AccountingType)
            Me.AccountingType = Value
        End Set
    End Property

    Private Property BaseAccount_Type() As AccountTypes Implements IBaseAccount.Type
        Get
            Return Type
        End Get
        Set(ByVal Value As AccountTypes)
            Type = Value
        End Set
    End Property

    Private Property BaseAccount_SubType() As AccountSubTypes Implements IBaseAccount.SubType
        Get
            Return SubType
        End Get
        Set(ByVal Value As AccountSubTypes)
            SubType = Value
        End Set
    End Property

    Private Property BaseAccount_SourceAccountNr() As String Implements IBaseAccount.SourceAccountNr
        Get
            Return SourceAccountNr
        End Get
        Set(ByVal Value As String)
            SourceAccountNr = Value
        End Set
    End Property

    Private Property BaseAccount_CostCenterNr() As Integer Implements IBaseAccount.CostCenterNr
        Get
            Return CostCenterNr
        End Get
        Set(ByVal Value As Integer)
            CostCenterNr = Value
        End Set
    End Property

    Private Property BaseAccount_BalanceUpdated() As Date Implements IBaseAccount.BalanceUpdated
        Get
            Return BalanceUpdated
        End Get
        Set(ByVal Value As Date)
            BalanceUpdated = Value
        End Set
    End Property

    Private Property BaseAccount_BalanaceForward() As Double Implements IBaseAccount.BalanaceForward
        Get
            Return BalanaceForward
        End Get
        Set(ByVal Value As Double)
            BalanaceForward = Value
        End Set
    End Property

    Private Property BaseAccount_Balance() As Double Implements IBaseAccount.Balance
        Get
            Return Balance
        End Get
        Set(ByVal Value As Double)
            Balance = Value
        End Set
    End Property

    Private Property BaseAccount_BalanceBudget() As Double Implements IBaseAccount.BalanceBudget
        Get
            Return BalanceBudget
        End Get
        Set(ByVal Value As Double)
            BalanceBudget = Value
        End Set
    End Property

    Private Property BaseAccount_BalanceOfPreviousYear() As Double Implements IBaseAccount.BalanceOfPreviousYear
        Get
            Return BalanceOfPreviousYear
        End Get
        Set(ByVal Value As Double)
            BalanceOfPreviousYear = Value
        End Set
    End Property

    Private Property BaseAccount_ContributionMarginLevel() As Integer Implements IBaseAccount.ContributionMarginLevel
        Get
            Return ContributionMarginLevel
        End Get
        Set(ByVal Value As Integer)
            ContributionMarginLevel = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Manager, exactly as the public Application property does.
    ''' </summary>
    Private ReadOnly Property BaseAccount_Application() As Application Implements IBaseAccount.Application
        Get
            Return Me.Manager
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Key has no setter and is marked Usage.ReadOnly, so nothing in this class writes anl_key. An
    ''' absent value reads as an empty string.
    ''' </summary>
    <EntityMemberMetadata(FieldName:="anl_key", Usage:=Usage.ReadOnly, MaxLength:=50)>
    Public Overloads ReadOnly Property Key() As String Implements IAccount.Key
        Get
            Return GetRowValue(Of String)("Key", "")
        End Get
    End Property

    ''' <summary>
    ''' Id is the primary key (anl_num). It defaults to an empty string, which Validating rejects.
    ''' </summary>
    <EntityMemberMetadata(FieldName:="anl_num", IsPrimaryKey:=True)>
    Public Overloads Property Id() As String Implements IAccount.Id
        Get
            Return GetRowValue(Of String)("Id", "")
        End Get
        Set(ByVal Value As String)
            SetRowValue("Id", Value)
        End Set
    End Property

    <EntityMemberMetadata(FieldName:="anl_bez", MaxLength:=50)>
    Public Overloads Property Name() As String Implements IAccount.Name
        Get
            Return GetRowValue(Of String)("Name", "")
        End Get
        Set(ByVal Value As String)
            SetRowValue("Name", Value)
        End Set
    End Property

    <EntityMemberMetadata(FieldName:="anl_bes", MaxLength:=50)>
    Public Overloads Property Description() As String Implements IAccount.Description
        Get
            Return GetRowValue(Of String)("Description", "")
        End Get
        Set(ByVal Value As String)
            SetRowValue("Description", Value)
        End Set
    End Property

    ''' <summary>
    ''' The column anl_sou holds an integer. The getter reads 0 when the value is absent and maps it
    ''' to the enum through Converters; the setter maps back before writing.
    ''' </summary>
    <EntityMemberMetadata(FieldName:="anl_sou")>
    Public Overloads Property AccountingType() As AccountingType Implements IAccount.AccountingType
        Get
            Return Converters.ConvertAccountingType(GetRowValue(Of Integer)("AccountingType", 0))
        End Get
        Set(ByVal Value As AccountingType)
            SetRowValue("AccountingType", Converters.ConvertAccountingType(Value))
        End Set
    End Property

    ''' <summary>
    ''' Uses the same integer-to-enum mapping through ConvertType. Validating rejects
    ''' AccountTypes.None.
    ''' </summary>
    <EntityMemberMetadata(FieldName:="anl_kar")>
    Public Overloads Property Type() As AccountTypes Implements IAccount.Type
        Get
            Return Converters.ConvertType(GetRowValue(Of Integer)("Type", 0))
        End Get
        Set(ByVal Value As AccountTypes)
            SetRowValue("Type", Converters.ConvertType(Value))
        End Set
    End Property

    ''' <summary>
    ''' Maps through ConvertSubTypes. Validating requires a subtype other than None only for
    ''' CostCenter and CostType accounts.
    ''' </summary>
    <EntityMemberMetadata(FieldName:="anl_kos")>
    Public Overloads Property SubType() As AccountSubTypes Implements IAccount.SubType
        Get
            Return Converters.ConvertSubTypes(GetRowValue(Of Integer)("SubType", 0))
        End Get
        Set(ByVal Value As AccountSubTypes)
            SetRowValue("SubType", Converters.ConvertSubTypes(Value))
        End Set
    End Property

    <EntityMemberMetadata(FieldName:="anl_anr", MaxLength:=50)>
    Public Overloads Property SourceAccountNr() As String Implements IAccount.SourceAccountNr
        Get
            Return GetRowValue(Of String)("SourceAccountNr", "")
        End Get
        Set(ByVal Value As String)
            SetRowValue("SourceAccountNr", Value)
        End Set
    End Property

    <EntityMemberMetadata(FieldName:="anl_pnr")>
    Public Overloads Property CostCenterNr() As Integer Implements IAccount.CostCenterNr
        Get
            Return GetRowValue(Of Integer)("CostCenterNr", 0)
        End Get
        Set(ByVal Value As Integer)
            SetRowValue("CostCenterNr", Value)
        End Set
    End Property

    ''' <summary>
    ''' An absent value falls back to the literal default shown here, not to Date's own default
    ''' value.
    ''' </summary>
    <EntityMemberMetadata(FieldName:="anl_sst")>
    Public Overloads Property BalanceUpdated() As Date Implements IAccount.BalanceUpdated
        Get
            Return GetRowValue(Of Date)("BalanceUpdated", #1/1/1900#)
        End Get
        Set(ByVal Value As Date)
            SetRowValue("BalanceUpdated", Value)
        End Set
    End Property

    ''' <summary>
    ''' This property and the three balance properties after it all read 0.0 when the value is
    ''' absent.
    ''' </summary>
    <EntityMemberMetadata(FieldName:="anl_vor")>
    Public Overloads Property BalanaceForward() As Double Implements IAccount.BalanaceForward
        Get
            Return GetRowValue(Of Double)("BalanaceForward", 0.0)
        End Get
        Set(ByVal Value As Double)
            SetRowValue("BalanaceForward", Value)
        End Set
    End Property

    <EntityMemberMetadata(FieldName:="anl_sal")>
    Public Overloads Property Balance() As Double Implements IAccount.Balance
        Get
            Return GetRowValue(Of Double)("Balance", 0.0)
        End Get
        Set(ByVal Value As Double)
            SetRowValue("Balance", Value)
        End Set
    End Property

    <EntityMemberMetadata(FieldName:="anl_bud")>
    Public Overloads Property BalanceBudget() As Double Implements IAccount.BalanceBudget
        Get
            Return GetRowValue(Of Double)("BalanceBudget", 0.0)
        End Get
        Set(ByVal Value As Double)
            SetRowValue("BalanceBudget", Value)
        End Set
    End Property

    <EntityMemberMetadata(FieldName:="anl_nja")>
    Public Overloads Property BalanceOfPreviousYear() As Double Implements IAccount.BalanceOfPreviousYear
        Get
            Return GetRowValue(Of Double)("BalanceOfPreviousYear", 0.0)
        End Get
        Set(ByVal Value As Double)
            SetRowValue("BalanceOfPreviousYear", Value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other numeric columns, an absent value reads as 1 rather than 0. This is the only
    ''' Account property marked Usage.All.
    ''' </summary>
    <EntityMemberMetadata(FieldName:="anl_dek", Usage:=Usage.All)>
    Public Overloads Property ContributionMarginLevel() As Integer Implements IAccount.ContributionMarginLevel
        Get
            Return GetRowValue(Of Integer)("ContributionMarginLevel", 1)
        End Get
        Set(ByVal Value As Integer)
            SetRowValue("ContributionMarginLevel", Value)
        End Set
    End Property

    ''' <summary>
    ''' The getter never touches the anl_fib column; it returns Manager.
    ''' </summary>
    <EntityMemberMetadata(FieldName:="anl_fib", Usage:=Usage.None)>
    Public Overloads ReadOnly Property Application() As Application Implements IAccount.Application
        Get
            Return Me.Manager
        End Get
    End Property

    ''' <summary>
    ''' Returns the instance itself as a browsable read-only property, exposing the whole object
    ''' through property descriptors. Copy skips it because it is read-only.
    ''' </summary>
    <Browsable(True), [ReadOnly](True)>
    Public ReadOnly Property Myself() As Account
        Get
            Return Me
        End Get
    End Property

End Class

''' <summary>
''' AccountRange maps one anl_kb row: a span of account numbers for one accounting type, plus the
''' Type and SubType that CheckAccountRange assigns to accounts falling inside it.
''' </summary>
<ComVisible(True),
 ClassInterface(ClassInterfaceType.None),
 ComDefaultInterface(GetType(IAccountRange)),
 Guid("17250201-5ACA-4EA7-8A39-29DC98E22062"),
 DisplayName("Kontenbereich"),
 Description("Tabelle: anl_kb"),
 EntityClassMetadata(TableName:="anl_kb",
                     DataTableName:="AccountRanges",
                     ConflictOption:=ConflictOption.OverwriteChanges,
                     FilteringOnServer:=False),
 GridEditable(False)>
Public Class AccountRange
    Inherits Ixtelix.Data.DataRowObject(Of Application)
    Implements IAccountRange

    Public Sub New()
    End Sub

    ''' <summary>
    ''' String conversion yields Key, which is empty when absent.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Key
    End Function

    ''' <summary>
    ''' No rule is enforced on ranges, so any row passes. A row whose AccNbrFrom sorts after its
    ''' AccNbrTo simply never matches in CheckAccountRange.
    ''' </summary>
    Protected Overrides Function Validating() As Boolean
        Return True
    End Function

    Protected Overrides Function DeleteReferenceData() As Boolean
        Return True
    End Function

    Protected Overrides Function SaveReferenceData() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Key has no setter, so it is only ever filled from the row.
    ''' </summary>
    <DisplayName("Key"),
     Description("Feld: akb_key. 12_12_564"),
     Display(Description:="12_12_564", AutoGenerateField:=True, AutoGenerateFilter:=True),
     EntityMemberMetadata(FieldName:="akb_key", Usage:=Usage.All, MaxLength:=50),
     Editable(True),
     Browsable(True)>
    Public ReadOnly Property Key() As String Implements IAccountRange.Key
        Get
            Return GetRowValue(Of String)("Key", "")
        End Get
    End Property

    ''' <summary>
    ''' Id is read-only and defaults to 0. ItemByPk and ItemByUk both search by it.
    ''' </summary>
    <DisplayName("Nummer"),
     Description("Feld: akb_num. 54"),
     Display(Description:="54", AutoGenerateField:=True, AutoGenerateFilter:=True),
     EntityMemberMetadata(FieldName:="akb_num", Usage:=Usage.All, IsPrimaryKey:=True, IsUnique:=True),
     Editable(True),
     Browsable(True)>
    Public ReadOnly Property Id() As Integer Implements IAccountRange.Id
        Get
            Return GetRowValue(Of Integer)("Id", 0)
        End Get
    End Property

    ''' <summary>
    ''' The bounds are strings compared against the 20-character zero-padded account number in
    ''' CheckAccountRange. They must be stored in the same padded form for string order to match
    ''' numeric order. For example, an unpadded "2" sorts after "00000000000000001000", because '2'
    ''' is greater than '0'.
    ''' </summary>
    <DisplayName("Von Kontonummer"),
     Description("Feld: akb_von. 2"),
     Display(Description:="2", AutoGenerateField:=True, AutoGenerateFilter:=True),
     EntityMemberMetadata(FieldName:="akb_von", Usage:=Usage.All, MaxLength:=20),
     Editable(True),
     Browsable(True)>
    Public Property AccNbrFrom() As String Implements IAccountRange.AccNbrFrom
        Get
            Return GetRowValue(Of String)("AccNbrFrom", "")
        End Get
        Set(ByVal Value As String)
            SetRowValue("AccNbrFrom", Value)
        End Set
    End Property

    ''' <summary>
    ''' This is the inclusive upper bound. CheckAccountRange matches numbers equal to it.
    ''' </summary>
    <DisplayName("Bis Kontonummer"),
     Description("Feld: akb_bis. 1300"),
     Display(Description:="1300", AutoGenerateField:=True, AutoGenerateFilter:=True),
     EntityMemberMetadata(FieldName:="akb_bis", Usage:=Usage.All, MaxLength:=20),
     Editable(True),
     Browsable(True)>
    Public Property AccNbrTo() As String Implements IAccountRange.AccNbrTo
        Get
            Return GetRowValue(Of String)("AccNbrTo", "")
        End Get
        Set(ByVal Value As String)
            SetRowValue("AccNbrTo", Value)
        End Set
    End Property

    <DisplayName("Kontenart-Nummer"),
     Description("Feld: akb_kar. 30 [dkar_kar]"),
     Display(Description:="30 [dkar_kar]", AutoGenerateField:=True, AutoGenerateFilter:=True),
     EntityMemberMetadata(FieldName:="akb_kar", Usage:=Usage.All),
     Editable(True),
     Browsable(True)>
    Public Property Type() As AccountTypes Implements IAccountRange.Type
        Get
            Return Converters.ConvertType(GetRowValue(Of Integer)("Type", 0))
        End Get
        Set(ByVal Value As AccountTypes)
            SetRowValue("Type", Converters.ConvertType(Value))
        End Set
    End Property

    <DisplayName("Kostenstelle-Nummer"),
     Description("Feld: akb_kos. 30 [dkos_kos]"),
     Display(Description:="30 [dkos_kos]", AutoGenerateField:=True, AutoGenerateFilter:=True),
     EntityMemberMetadata(FieldName:="akb_kos", Usage:=Usage.All),
     Editable(True),
     Browsable(True)>
    Public Property SubType() As AccountSubTypes Implements IAccountRange.SubType
        Get
            Return Converters.ConvertSubTypes(GetRowValue(Of Integer)("SubType", 0))
        End Get
        Set(ByVal Value As AccountSubTypes)
            SetRowValue("SubType", Converters.ConvertSubTypes(Value))
        End Set
    End Property

    ''' <summary>
    ''' For a range to apply, this must equal the PoolAccount's AccountingType. The integer column
    ''' is mapped through ConvertAccountingType, as on Account.
    ''' </summary>
    <DisplayName("Für welchen Import?"),
     Description("Feld: akb_sou. ""1=Obolus; 2=Fibu"""),
     Display(Description:="""1=Obolus; 2=Fibu""", AutoGenerateField:=True, AutoGenerateFilter:=True),
     EntityMemberMetadata(FieldName:="akb_sou", Usage:=Usage.All),
     Editable(True),
     Browsable(True)>
    Public Property AccountingType() As AccountingType Implements IAccountRange.AccountingType
        Get
            Return Converters.ConvertAccountingType(GetRowValue(Of Integer)("AccountingType", 0))
        End Get
        Set(ByVal Value As AccountingType)
            SetRowValue("AccountingType", Converters.ConvertAccountingType(Value))
        End Set
    End Property

    ''' <summary>
    ''' Returns Manager, the same object the Obsolete message points callers to.
    ''' </summary>
    <[ReadOnly](True), Browsable(False), Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & _
                                                 "Please use the ""Manager"" property from now on!")>
    Public ReadOnly Property Application() As Application Implements IAccountRange.Application
        Get
            Return Me.Manager
        End Get
    End Property

    <Browsable(True), [ReadOnly](True)>
    Public ReadOnly Property Myself() As AccountRange
        Get
            Return Me
        End Get
    End Property

End Class

''' <summary>
''' AccountRanges is the collection of AccountRange rows over the same anl_kb table, built on the
''' Table base. Its Friend constructors limit creation to this assembly. The explicit IAccountRanges
''' members forward to the base collection.
''' </summary>
<ComVisible(True),
 ClassInterface(ClassInterfaceType.None),
 ComDefaultInterface(GetType(IAccountRanges)),
 Guid("969E73F5-A1BA-4ADE-A231-9ECD307BF172"),
 DisplayName("Kontenbereich"),
 Description("Tabelle: anl_kb"),
 EntityClassMetadata(TableName:="anl_kb",
                     DataTableName:="AccountRanges",
                     ConflictOption:=ConflictOption.OverwriteChanges,
                     FilteringOnServer:=False),
 GridEditable(False)>
Public Class AccountRanges
    Inherits Ixtelix.Columna.Dal.Table(Of AccountRange, Application)
    Implements IAccountRanges

    ''' <summary>Stellt fest, zu welcher Kontenart ein Konto gehört.</summary>
    Public Function CheckAccountRange(ByVal account As PoolAccount, _
                                      <Out()> ByRef accountRange As AccountRange) As Boolean
        ' With no ranges loaded, the method returns True without touching account or assigning
        ' accountRange, so the caller keeps whatever value it passed in. A result of True
        ' therefore does not by itself mean a range was found.
        If account Is Nothing Then Throw New ArgumentNullException("account")
        If Me.Count = 0 Then Return True

        ' Left-pads the number with zeros to 20 characters so it compares like the stored bounds.
        ' For example, Id "4711" becomes sixteen zeros followed by 4711. An Id longer than 20
        ' characters makes StrDup's count negative, and StrDup rejects that with an
        ' ArgumentException.
        Dim accountNumber As String = StrDup(20 - account.Id.Length, "0"c) & account.Id

        ' Scans in collection order, and the first range wins if its accounting type matches and
        ' its inclusive bounds enclose the padded number, so overlapping ranges resolve by order.
        ' With bounds "…4000" and "…4999", the padded "…4711" falls inside. This is a VB string
        ' comparison, governed by the Option Compare setting.
        Dim result As AccountRange = Me.Where( _
            Function(itm) (itm.AccountingType = account.AccountingType) AndAlso _
                          ((itm.AccNbrFrom <= accountNumber) And (itm.AccNbrTo >= accountNumber))) _
            .FirstOrDefault()

        ' On a match, the range's Type and SubType are written onto the passed account, changing
        ' the caller's object, before the range is returned through the out parameter.
        If result IsNot Nothing Then
            account.Type = result.Type
            account.SubType = result.SubType
            accountRange = result
            Return True
        End If

        ' When nothing matches, the out parameter is cleared and the method returns False, leaving
        ' account unchanged.
        accountRange = Nothing
        Return False
    End Function

    ''' <summary>
    ''' Each constructor forwards to the Table base. The filter overloads pass Nothing as the second
    ''' base argument. The overloads without a sort pass an empty string.
    ''' </summary>
    Friend Sub New(ByVal manager As Application)
        MyBase.New(manager)
    End Sub

    Friend Sub New(ByVal manager As Application, ByVal noLoadData As Boolean)
        MyBase.New(manager, noLoadData)
    End Sub

    Friend Sub New(ByVal manager As Application, _
                   ByVal filterExpression As String, ByVal sort As String)
        MyBase.New(manager, Nothing, filterExpression, sort)
    End Sub

    Friend Sub New(ByVal manager As Application, _
                   ByVal filterExpression As String)
        MyBase.New(manager, Nothing, filterExpression, "")
    End Sub

    Friend Sub New(ByVal manager As Application, _
                   ByVal getList As System.Func(Of System.Collections.Generic.IEnumerable(Of AccountRange)), _
                   ByVal sort As String, ByVal sourceList As AccountRanges)
        MyBase.New(manager, getList, sort, sourceList)
    End Sub

    Friend Sub New(ByVal manager As Application, _
       ByVal getList As System.Func(Of System.Collections.Generic.IEnumerable(Of AccountRange)), _
       ByVal sourceList As AccountRanges)
        MyBase.New(manager, getList, "", sourceList)
    End Sub

    ''' <summary>
    ''' Indexing, Count, Add and Remove through IAccountRanges all reach the inherited collection
    ''' members directly.
    ''' </summary>
    Private ReadOnly Property AccountRanges_Item(index As Integer) As AccountRange Implements IAccountRanges.Item
        Get
            Return MyBase.Item(index)
        End Get
    End Property

    Private ReadOnly Property AccountRanges_Count() As Integer Implements IAccountRanges.Count
        Get
            Return MyBase.Count
        End Get
    End Property

    <[ReadOnly](True), Browsable(False), Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & _
                                                  "Please use the ""Manager"" property from now on!")>
    Public ReadOnly Property Application() As Application Implements IAccountRanges.Application
        Get
            Return Me.Manager
        End Get
    End Property

    Private Sub AccountRanges_Add(accountRange As AccountRange) Implements IAccountRanges.Add
        MyBase.Add(accountRange)
    End Sub

    Private Sub AccountRanges_Remove(accountRange As AccountRange) Implements IAccountRanges.Remove
        MyBase.Remove(accountRange)
    End Sub

    ''' <summary>Find a record by providing a concrete value for the Id.</summary>
    Public Overloads Function ItemByPk(id As Integer) As AccountRange Implements IAccountRanges.ItemByPk
        ' Searches linearly and returns the first item whose Id equals the argument, or Nothing
        ' when the collection is empty or nothing matches. Object.Equals compares the two boxed
        ' Integers by value.
        If Me.Count <= 0 Then Return Nothing
        Return Me.Where(Function(itm) Object.Equals(itm.Id, id)) _
                         .FirstOrDefault
    End Function

    ''' <summary>Find a record by providing a concrete value for the Id.</summary>
    Public Overloads Function ItemByUk(id As Integer) As AccountRange Implements IAccountRanges.ItemByUk
        ' Performs exactly the same lookup as ItemByPk, since Id is marked as both primary key and
        ' unique.
        If Me.Count <= 0 Then Return Nothing
        Return Me.Where(Function(itm) Object.Equals(itm.Id, id)) _
                         .FirstOrDefault
    End Function

    ''' <summary>Updates the collection by re-querying the database.</summary>
    Private Sub AccountRanges_Requery() Implements IAccountRanges.Requery
        MyBase.Requery()
    End Sub

    ''' <summary>Saves the changes to the database.</summary>
    Private Function AccountRanges_Save() As Boolean Implements IAccountRanges.Save
        Return MyBase.Save(False)
    End Function

    Private Function AccountRanges_GetEnumerator() As IEnumerator Implements IAccountRanges.GetEnumerator
        ' Me.GetEnumerator resolves to the inherited enumerator, not to this private explicit
        ' member, so the call does not recurse.
        Return Me.GetEnumerator()
    End Function
End Class
