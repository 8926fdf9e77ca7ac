Imports Ixtelix.Columna.Dal
Imports System.ComponentModel
Imports Ixtelix.Data
Imports Ixtelix.Common
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.InteropServices

''' <summary>
''' Account row of anl_kon. With ClassInterfaceType.None, COM clients reach it only through
''' IPoolAccount. The Guid is its COM identity, so clients registered against it depend on it
''' staying the same.
''' </summary>
<ClassInterface(ClassInterfaceType.None)>
<ComVisible(True), ComDefaultInterface(GetType(IPoolAccount))>
<Guid("5EF974D2-887C-45AE-811C-DE00688F8936")>
<DisplayName("Kontenpool"), Description("Tabelle: anl_kon")>
<GridEditable(False)>
<EntityClassMetadata(
    TableName:="anl_kon", DataTableName:="PoolAccounts",
    ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class PoolAccount
    Inherits DataRowObject(Of Application)
    Implements IPoolAccount
    Implements IBaseAccount
    Implements Core.IComboBoxSource

#Region "Database values"

    ''' <summary>
    ''' Kürzel mit max. 30, der beliebig ist. Die Einmaligkeit wird bei den einzelnen Feldern sichergestellt (unique)
    ''' </summary>
    ''' <remarks>
    ''' Art der Information: Zeichenkette
    ''' </remarks>
    <EntityMemberMetadata()>
    Public ReadOnly Property Key As String Implements IPoolAccount.Key, IBaseAccount.Key
        Get
            ' There is no setter, so Key comes only from the row data. Copy also leaves it
            ' out, because it is read-only.
            Return GetRowValue(Of String)("Key", "")
        End Get
    End Property

    ''' <summary>
    ''' Kontonummer im Kontenpool. Die Einmaligkeit wird bei den einzelnen Feldern sichergestellt. (unique, fortlaufende Vergabe)
    ''' </summary>
    ''' <remarks>
    ''' Art der Information: Zeichenkette
    ''' </remarks>
    <EntityMemberMetadata(IsPrimaryKey:=True)>
    <DisplayName("Konto-Nr. Kontenpool")>
    Public Property Id As String Implements IPoolAccount.Id, IBaseAccount.Id
        Get
            ' Primary key of the pool. ItemByPk, ItemByUk, FindById and Exists all match on
            ' it.
            Return GetRowValue(Of String)("Id", "")
        End Get
        Set
            SetRowValue("Id", Value)
        End Set
    End Property

    ''' <summary>
    ''' stellt den Kontostamm dar
    ''' </summary>
    ''' <remarks>
    ''' Art der Information: Zeichenkette
    ''' </remarks>
    <EntityMemberMetadata()>
    <DisplayName("Text")>
    Public Property Name As String Implements IPoolAccount.Name, IBaseAccount.Name
        Get
            Return GetRowValue(Of String)("Name", "")
        End Get
        Set
            SetRowValue("Name", Value)
        End Set
    End Property

    ''' <summary>
    ''' stellt die Kontobezeichnung dar, eine Erweiterung zum Kontostamm
    ''' </summary>
    ''' <remarks>
    ''' Art der Information: Zeichenkette
    ''' </remarks>
    <EntityMemberMetadata()>
    <DisplayName("Beschreibung")>
    Public Property Description As String Implements IPoolAccount.Description, IBaseAccount.Description
        Get
            Return GetRowValue(Of String)("Description", "")
        End Get
        Set
            SetRowValue("Description", Value)
        End Set
    End Property

    <DisplayName("Übtragung")>
    Public Property AccountingType As AccountingType Implements IPoolAccount.AccountingType, IBaseAccount.AccountingType
        Get
            ' The column holds an integer that Converters maps in both directions. A row
            ' without a value reads as whatever ConvertAccountingType gives for 0. Type and
            ' SubType work the same way.
            Return Converters.ConvertAccountingType(GetRowValue(Of Integer)("AccountingType", 0))
        End Get
        Set
            SetRowValue("AccountingType", Converters.ConvertAccountingType(Value))
        End Set
    End Property

    ''' <summary>
    ''' Art des Kontos (z.B. Aufwand, Ertrag, Bestand,..) erlaubte Werte
    ''' unterstützt zwei Werte gleichzeitig
    ''' </summary>
    ''' <remarks>
    ''' Art der Information: integeraufzählung
    ''' Sind es zwei Werte wird die Kombination als eigener Wert interpretiert.
    ''' </remarks>
    <EntityMemberMetadata()>
    <DisplayName("Hauptklasse")>
    Public Property Type As AccountTypes Implements IPoolAccount.Type, IBaseAccount.Type
        Get
            ' A combined value is split into its parts by FilterByAccountTypes, and each part
            ' becomes its own filter condition.
            Return Converters.ConvertType(GetRowValue(Of Integer)("Type", 0))
        End Get
        Set
            SetRowValue("Type", Converters.ConvertType(Value))
        End Set
    End Property

    ''' <summary>
    ''' kategorisiert die Hauptklasse nach z.B erste, zweite, dritte Aufwandsart
    ''' </summary>
    ''' <remarks>
    ''' Art der Information: integeraufzählung
    ''' </remarks>
    <EntityMemberMetadata()>
    <DisplayName("Unterklasse")>
    Public Property SubType As AccountSubTypes Implements IPoolAccount.SubType, IBaseAccount.SubType
        Get
            Return Converters.ConvertSubTypes(GetRowValue(Of Integer)("SubType", 0))
        End Get
        Set
            SetRowValue("SubType", Converters.ConvertSubTypes(Value))
        End Set
    End Property

    <EntityMemberMetadata()>
    <DisplayName("Kontonr.")>
    Public Property SourceAccountNr As String Implements IPoolAccount.SourceAccountNr, IBaseAccount.SourceAccountNr
        Get
            Return GetRowValue(Of String)("SourceAccountNr", "")
        End Get
        Set
            SetRowValue("SourceAccountNr", Value)
        End Set
    End Property

    <EntityMemberMetadata()>
    <DisplayName("KST")>
    Public Property CostCenterNr As Integer Implements IPoolAccount.CostCenterNr, IBaseAccount.CostCenterNr
        Get
            Return GetRowValue(Of Integer)("CostCenterNr", 0)
        End Get
        Set
            SetRowValue("CostCenterNr", Value)
        End Set
    End Property

    <EntityMemberMetadata()>
    <DisplayName("Letzte Aktualisierung")>
    Public Property BalanceUpdated As Date Implements IPoolAccount.BalanceUpdated, IBaseAccount.BalanceUpdated
        Get
            ' A missing value reads as 1 January 1900, not Date.MinValue, so code that checks
            ' for "never updated" has to test against that date.
            Return GetRowValue(Of Date)("BalanceUpdated", New Date(1900, 1, 1))
        End Get
        Set
            SetRowValue("BalanceUpdated", Value)
        End Set
    End Property

    <EntityMemberMetadata()>
    <DisplayName("Budget")>
    Public Property BalanaceForward As Double Implements IPoolAccount.BalanaceForward, IBaseAccount.BalanaceForward
        Get
            Return GetRowValue(Of Double)("BalanaceForward", 0)
        End Get
        Set
            SetRowValue("BalanaceForward", Value)
        End Set
    End Property

    ''' <summary>
    ''' stellt den monetären, mengengängigen oder statistischen Wert des Kontos dar.
    ''' </summary>
    ''' <remarks>
    ''' Art der Information: Dezimalzahl
    ''' </remarks>
    <EntityMemberMetadata()>
    <DisplayName("Saldo")>
    Public Property Balance As Double Implements IPoolAccount.Balance, IBaseAccount.Balance
        Get
            Return GetRowValue(Of Double)("Balance", 0)
        End Get
        Set
            SetRowValue("Balance", Value)
        End Set
    End Property

    ''' <summary>
    ''' stellt den monetären, mengengängigen oder statistischen Wert des Kontos dar.
    ''' </summary>
    ''' <remarks>
    ''' Art der Information: Dezimalzahl
    ''' </remarks>
    <EntityMemberMetadata()>
    <DisplayName("Budget")>
    Public Property BalanceBudget As Double Implements IPoolAccount.BalanceBudget, IBaseAccount.BalanceBudget
        Get
            Return GetRowValue(Of Double)("BalanceBudget", 0)
        End Get
        Set
            SetRowValue("BalanceBudget", Value)
        End Set
    End Property

    ''' <summary>
    ''' stellt den monetären, mengengängigen oder statistischen Wert des Kontos im Vorjahr dar.
    ''' </summary>
    ''' <remarks>
    ''' Art der Information: Dezimalzahl
    ''' </remarks>
    <EntityMemberMetadata()>
    <DisplayName("Saldo Vorjahr")>
    Public Property BalanceOfPreviousYear As Double Implements IPoolAccount.BalanceOfPreviousYear, IBaseAccount.BalanceOfPreviousYear
        Get
            Return GetRowValue(Of Double)("BalanceOfPreviousYear", 0)
        End Get
        Set
            SetRowValue("BalanceOfPreviousYear", Value)
        End Set
    End Property

    ''' <summary>
    ''' Contribution margin for the concerning account.
    ''' </summary>
    <EntityMemberMetadata()>
    <DisplayName("E Stufe")>
    Public Property ContributionMarginLevel As Integer Implements IPoolAccount.ContributionMarginLevel, IBaseAccount.ContributionMarginLevel
        Get
            ' An empty column reads as level 1, not 0.
            Return GetRowValue(Of Integer)("ContributionMarginLevel", 1)
        End Get
        Set(value As Integer)
            SetRowValue("ContributionMarginLevel", value)
        End Set
    End Property

    ''' <summary>
    ''' Kontostatus
    ''' </summary>
    <EntityMemberMetadata()>
    <DisplayName("Status")>
    Public Property Status As Integer Implements IPoolAccount.Status
        Get
            ' Status belongs to IPoolAccount only, not IBaseAccount, and Copy does not carry
            ' it over.
            Return GetRowValue(Of Integer)("Status", 0)
        End Get
        Set(value As Integer)
            SetRowValue("Status", value)
        End Set
    End Property

#End Region

#Region "Extended Properties"

    ''' <summary>
    ''' Original Id
    ''' </summary>
    <EntityMemberMetadata()>
    <DisplayName("Original Id")>
    Public Property SourceId As String Implements IPoolAccount.SourceId
        Get
            ' Also belongs to IPoolAccount only. Copy does carry it over, because it is
            ' writable.
            Return GetRowValue(Of String)("SourceId", "")
        End Get
        Set(value As String)
            SetRowValue("SourceId", value)
        End Set
    End Property

    <DisplayName("Mandant")>
    <Editable(False)>
    Public ReadOnly Property Application As Application Implements IPoolAccount.Application, IBaseAccount.Application
        Get
            ' Returns Manager, the Application that owns this row.
            Return Manager
        End Get
    End Property

    ''' <summary>
    ''' Gibt das aktuelle Objekt zurück
    ''' </summary>
    <Browsable(True)> <[ReadOnly](True)>
    Public ReadOnly Property Myself As PoolAccount
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' The display text is "Id - Name", for example "410 - Werkstatt". An empty Id gives an
    ''' empty string even when Name is set.
    ''' </summary>
    Public ReadOnly Property CboDisplayMember As String Implements Core.IComboBoxSource.CboDisplayMember
        Get
            Return If(Me.Id = "", "", Me.Id & " - " & Me.Name)
        End Get
    End Property

    ''' <summary>
    ''' The combo value is the account number. Rows without a number yield an empty string.
    ''' </summary>
    Public ReadOnly Property CboValueMember As Object Implements Core.IComboBoxSource.CboValueMember
        Get
            Return If(Me.Id = "", "", Me.Id)
        End Get
    End Property

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Dieser Konstruktor wird nur generiert. Er dient jedoch nur dazu, ein Interface zur 
    ''' Verfügung zu stellen. Als Basisklasse kann er nicht dienen, da die implizit 
    ''' aufgerufenen Konstruktoren des Basisrechners immer mit dem DataRow-Parameter 
    ''' und dem Application-Parameter aufgerufen werden
    ''' </summary>
    Friend Sub New(dataRow As DataRow, application As Application)
        ' Used when rows are loaded. It binds the object to its DataRow and its owning
        ' Application.
        MyBase.New(dataRow, application)
    End Sub

#End Region

#Region "Methods"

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
    ''' Copies every writable property that TypeDescriptor finds, including writable ones
    ''' inherited from DataRowObject. AccountingType and Status keep the defaults of the new
    ''' instance, and Key is read-only, so it is skipped. Id is copied, so the copy carries the
    ''' same primary key until it is changed. The copy is built with the parameterless
    ''' constructor, and nothing here adds it to a table.
    ''' </summary>
    Public Function Copy() As IBaseAccount Implements IBaseAccount.Copy
        Dim item As New PoolAccount
        Dim ListProperty As PropertyDescriptorCollection = TypeDescriptor.GetProperties(GetType(PoolAccount))
        For Each property_item As PropertyDescriptor In ListProperty
            If Not property_item.IsReadOnly AndAlso Not property_item.Name.Equals("AccountingType", StringComparison.OrdinalIgnoreCase) AndAlso Not property_item.Name.Equals("Status", StringComparison.OrdinalIgnoreCase) Then
                property_item.SetValue(item, property_item.GetValue(Me))
            End If
        Next

        Return item
    End Function
#End Region

End Class
