' Exposes a COM-visible application object over one shared dataset instance. It offers entity
' collections that are created on first read and cached, the current branch, client and
' business-year context, license reading and sign-in logging, period date arithmetic within the
' selected business year, and import and export of stored file attachments. Collections are cached
' by name in the base manager, and the explicit interface members return the public properties, so
' every caller shares one instance. A ProfileName change rebuilds the connection and drops the
' license check manager, while client or year changes clear the cached year and raise dependent
' notifications through OnPropertyChanged. File-store import and export switch branch, client and
' year temporarily and restore them in Finally blocks.
Imports System.IO
Imports System.IO.Packaging
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Ixtelix.Ces.Api
Imports Ixtelix.Columna.Dal
Imports Ixtelix.Common.UI
Imports Ixtelix.Core
Imports Ixtelix.Data
Imports Ixtelix.LicenseCheckManager
Imports Ixtelix.LicReader
Imports Ixtelix.Security
Imports Ixtelix.TextTranslation
Imports Ixtelix.Utilities
Imports Microsoft.Win32
Imports System.Globalization
Imports System.Reflection


''' <summary>
''' Registered for COM under the ProgId and Guid shown, with no generated class interface, so COM
''' clients reach the members through IApplication as the default interface.
''' </summary>
<System.ComponentModel.DisplayName("Application")>
<System.ComponentModel.Description("Lädt die Daten aus der Danbank und ermöglicht den Zugriff auf die Entitätsklassen.")>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(IApplication))>
<ProgId("Columna.Api")>
<Guid("8F98B926-1833-46FE-B7C8-B93EDC0A16E2")>
Public Class Application
    Inherits Ixtelix.Data.BaseManager(Of AnlDataSet)
    Implements IApplication, Common.UI.ICommonManager, Common.UI.IFibuManager

#Region "Private Vars"

    ''' <summary>
    ''' Created in Init for the product, and given the new ProfileName whenever a profile change is
    ''' handled in OnPropertyChanged.
    ''' </summary>
    Private _security As Ixtelix.Security.Security
    ''' <summary>
    ''' Built on first read of LicCheckManager and cleared by ReadLicense and by a ProfileName
    ''' change, so the next read rebuilds it against the current license and connection.
    ''' </summary>
    Private _licCheckManager As LicCheckManager
    Private _profileName As String
    ''' <summary>
    ''' Cache behind SelectedBusinessYear. It is set to Nothing whenever a client or business-year
    ''' number change is handled, so the next read looks the year up again.
    ''' </summary>
    Private _selBusinessYear As BusinessYear
    Private _filterHelper As SearchAndFilterHelper
    Private _refreshTree As Boolean
    ''' <summary>
    ''' Cache behind ActivableModules, filled once per license read; ReadLicense sets it back to
    ''' Nothing.
    ''' </summary>
    Private _activableModules As List(Of LicensedModule)

    Private _licReaderManager As LicReaderManager

    ''' <summary>
    ''' Stays Nothing until ProfileName has been set, then is replaced on every profile change.
    ''' </summary>
    Private _connectionInfo As ConnectionInfo

#End Region

#Region "Constructor"

    Public Sub New()

        ' The base manager is handed the dataset from AnlDataSet.GetInstance, the same instance
        ' that GetFibuType and the settings cleanup query directly.
        MyBase.New(AnlDataSet.GetInstance)

    End Sub

#End Region

#Region "Configuration"

    ''' <summary>
    ''' The four context properties hold no state here: they read and write the dataset, so any
    ''' other holder of the same dataset instance sees the same user, branch, client and year.
    ''' </summary>
    Public Property CurrentUser As String Implements IApplication.CurrentUser
        Get
            Return DS.CurrentUser
        End Get
        Set
            DS.CurrentUser = Value
        End Set
    End Property

    Public Property BranchNumber As Integer Implements IApplication.BranchNumber
        Get
            Return DS.BranchNumber
        End Get
        Set
            DS.BranchNumber = Value
        End Set
    End Property

    Public Property ClientNumber As Integer Implements IApplication.ClientNumber
        Get
            Return DS.ClientNumber
        End Get
        Set
            DS.ClientNumber = Value
        End Set
    End Property

    Public Property BusinessYearNr As Integer Implements IApplication.BusinessYearNr
        Get
            Return DS.BusinessYearNr
        End Get
        Set
            DS.BusinessYearNr = Value
        End Set
    End Property

#End Region

#Region "Data Objects"

    Public ReadOnly Property AccountRanges As AccountRanges
        Get
            ' Every collection property follows this pattern: look up the cache entry by its name,
            ' create it on first access with this object as owner, then cast the cached object
            ' back. The string key is the only link between getter and cache, so each property
            ' must use a key that no other property uses.
            If GetCollection("AccountRanges") Is Nothing Then SetCollection("AccountRanges", New AccountRanges(Me))
            Return CType(GetCollection("AccountRanges"), AccountRanges)
        End Get
    End Property

    ''' <summary>
    ''' Declared Default, so indexing the application object with a Boolean reaches this property.
    ''' The flag only matters when the entry is first created: after AccountRangesNld(True), a call
    ''' to AccountRangesNld(False) returns the same instance built with True. The Nld entry is
    ''' cached apart from the plain one, so both can exist at once.
    ''' </summary>
    Default Public ReadOnly Property AccountRangesNld(noLoadData As Boolean) As AccountRanges
        Get
            If GetCollection("AccountRangesNld") Is Nothing Then SetCollection("AccountRangesNld", New AccountRanges(Me, noLoadData))
            Return CType(GetCollection("AccountRangesNld"), AccountRanges)
        End Get
    End Property

    Public ReadOnly Property Accounts As Accounts
        Get
            If GetCollection("Accounts") Is Nothing Then SetCollection("Accounts", New Accounts(Me))
            Return CType(GetCollection("Accounts"), Accounts)
        End Get
    End Property

    ''' <summary>
    ''' Same first-call rule for the flag as AccountRangesNld, and every Nld property below behaves
    ''' the same way.
    ''' </summary>
    Public ReadOnly Property AccountsNld(noLoadData As Boolean) As Accounts
        Get
            If GetCollection("AccountsNld") Is Nothing Then SetCollection("AccountsNld", New Accounts(Me, noLoadData))
            Return CType(GetCollection("AccountsNld"), Accounts)
        End Get
    End Property

    Public ReadOnly Property Assets As Assets
        Get
            If GetCollection("Assets") Is Nothing Then SetCollection("Assets", New Assets(Me))
            Return CType(GetCollection("Assets"), Assets)
        End Get
    End Property

    Public ReadOnly Property AssetsNld(noLoadData As Boolean) As Assets
        Get
            If GetCollection("AssetsNld") Is Nothing Then SetCollection("AssetsNld", New Assets(Me, noLoadData))
            Return CType(GetCollection("AssetsNld"), Assets)
        End Get
    End Property

    Public ReadOnly Property BookingGroupProfiles As BookingGroupProfiles
        Get
            If GetCollection("BookingGroupProfiles") Is Nothing Then SetCollection("BookingGroupProfiles", New BookingGroupProfiles(Me))
            Return CType(GetCollection("BookingGroupProfiles"), BookingGroupProfiles)
        End Get
    End Property

    Public ReadOnly Property BookingGroupProfilesNld(noLoadData As Boolean) As BookingGroupProfiles
        Get
            If GetCollection("BookingGroupProfilesNld") Is Nothing Then SetCollection("BookingGroupProfilesNld", New BookingGroupProfiles(Me, noLoadData))
            Return CType(GetCollection("BookingGroupProfilesNld"), BookingGroupProfiles)
        End Get
    End Property

    Public ReadOnly Property BookingGroups As BookingGroups
        Get
            If GetCollection("BookingGroups") Is Nothing Then SetCollection("BookingGroups", New BookingGroups(Me))
            Return CType(GetCollection("BookingGroups"), BookingGroups)
        End Get
    End Property

    Public ReadOnly Property BookingGroupsNld(noLoadData As Boolean) As BookingGroups
        Get
            If GetCollection("BookingGroupsNld") Is Nothing Then SetCollection("BookingGroupsNld", New BookingGroups(Me, noLoadData))
            Return CType(GetCollection("BookingGroupsNld"), BookingGroups)
        End Get
    End Property

    Public ReadOnly Property Bookings As Bookings
        Get
            If GetCollection("Bookings") Is Nothing Then SetCollection("Bookings", New Bookings(Me))
            Return CType(GetCollection("Bookings"), Bookings)
        End Get
    End Property

    Public ReadOnly Property BookingsNld(noLoadData As Boolean) As Bookings
        Get
            If GetCollection("BookingsNld") Is Nothing Then SetCollection("BookingsNld", New Bookings(Me, noLoadData))
            Return CType(GetCollection("BookingsNld"), Bookings)
        End Get
    End Property

    Public ReadOnly Property BusinessYears As BusinessYears
        Get
            If GetCollection("BusinessYears") Is Nothing Then SetCollection("BusinessYears", New BusinessYears(Me))
            Return CType(GetCollection("BusinessYears"), BusinessYears)
        End Get
    End Property

    Public ReadOnly Property BusinessYearsNld(noLoadData As Boolean) As BusinessYears
        Get
            If GetCollection("BusinessYearsNld") Is Nothing Then SetCollection("BusinessYearsNld", New BusinessYears(Me, noLoadData))
            Return CType(GetCollection("BusinessYearsNld"), BusinessYears)
        End Get
    End Property

    Public ReadOnly Property Clients As Clients
        Get
            If GetCollection("Clients") Is Nothing Then SetCollection("Clients", New Clients(Me))
            Return CType(GetCollection("Clients"), Clients)
        End Get
    End Property

    Public ReadOnly Property ClientsNld(noLoadData As Boolean) As Clients
        Get
            If GetCollection("ClientsNld") Is Nothing Then SetCollection("ClientsNld", New Clients(Me, noLoadData))
            Return CType(GetCollection("ClientsNld"), Clients)
        End Get
    End Property

    Public ReadOnly Property ContactTypes As ContactTypes
        Get
            If GetCollection("ContactTypes") Is Nothing Then SetCollection("ContactTypes", New ContactTypes(Me))
            Return CType(GetCollection("ContactTypes"), ContactTypes)
        End Get
    End Property

    Public ReadOnly Property ContactTypesNld(noLoadData As Boolean) As ContactTypes
        Get
            If GetCollection("ContactTypesNld") Is Nothing Then SetCollection("ContactTypesNld", New ContactTypes(Me, noLoadData))
            Return CType(GetCollection("ContactTypesNld"), ContactTypes)
        End Get
    End Property

    Public ReadOnly Property CrediCaptureAccounts As CrediCaptureAccounts
        Get
            If GetCollection("CrediCaptureAccounts") Is Nothing Then SetCollection("CrediCaptureAccounts", New CrediCaptureAccounts(Me))
            Return CType(GetCollection("CrediCaptureAccounts"), CrediCaptureAccounts)
        End Get
    End Property

    Public ReadOnly Property CrediCaptureAccountsNld(noLoadData As Boolean) As CrediCaptureAccounts
        Get
            If GetCollection("CrediCaptureAccountsNld") Is Nothing Then SetCollection("CrediCaptureAccountsNld", New CrediCaptureAccounts(Me, noLoadData))
            Return CType(GetCollection("CrediCaptureAccountsNld"), CrediCaptureAccounts)
        End Get
    End Property

    Public ReadOnly Property CustomFields As CustomFields
        Get
            If GetCollection("CustomFields") Is Nothing Then SetCollection("CustomFields", New CustomFields(Me))
            Return CType(GetCollection("CustomFields"), CustomFields)
        End Get
    End Property

    Public ReadOnly Property CustomFieldsNld(noLoadData As Boolean) As CustomFields
        Get
            If GetCollection("CustomFieldsNld") Is Nothing Then SetCollection("CustomFieldsNld", New CustomFields(Me, noLoadData))
            Return CType(GetCollection("CustomFieldsNld"), CustomFields)
        End Get
    End Property

    Public ReadOnly Property CustomFieldValues As CustomFieldValues
        Get
            If GetCollection("CustomFieldValues") Is Nothing Then SetCollection("CustomFieldValues", New CustomFieldValues(Me))
            Return CType(GetCollection("CustomFieldValues"), CustomFieldValues)
        End Get
    End Property

    Public ReadOnly Property CustomFieldValuesNld(noLoadData As Boolean) As CustomFieldValues
        Get
            If GetCollection("CustomFieldValuesNld") Is Nothing Then SetCollection("CustomFieldValuesNld", New CustomFieldValues(Me, noLoadData))
            Return CType(GetCollection("CustomFieldValuesNld"), CustomFieldValues)
        End Get
    End Property

    ''' <summary>
    ''' Friend, and unlike the other collections it has no IApplication member below, so only code
    ''' inside the assembly can reach it.
    ''' </summary>
    Friend ReadOnly Property DepreciationMethodNames As DepreciationMethodNames
        Get
            If GetCollection("DepreciationMethodNames") Is Nothing Then SetCollection("DepreciationMethodNames", New DepreciationMethodNames(Me))
            Return CType(GetCollection("DepreciationMethodNames"), DepreciationMethodNames)
        End Get
    End Property

    Friend ReadOnly Property DepreciationMethodNamesNld(noLoadData As Boolean) As DepreciationMethodNames
        Get
            If GetCollection("DepreciationMethodNamesNld") Is Nothing Then SetCollection("DepreciationMethodNamesNld", New DepreciationMethodNames(Me, noLoadData))
            Return CType(GetCollection("DepreciationMethodNamesNld"), DepreciationMethodNames)
        End Get
    End Property

    Public ReadOnly Property DepreciationMethods As DepreciationMethods
        Get
            If GetCollection("DepreciationMethods") Is Nothing Then SetCollection("DepreciationMethods", New DepreciationMethods(Me))
            Return CType(GetCollection("DepreciationMethods"), DepreciationMethods)
        End Get
    End Property

    Public ReadOnly Property DepreciationMethodsNld(noLoadData As Boolean) As DepreciationMethods
        Get
            If GetCollection("DepreciationMethodsNld") Is Nothing Then SetCollection("DepreciationMethodsNld", New DepreciationMethods(Me, noLoadData))
            Return CType(GetCollection("DepreciationMethodsNld"), DepreciationMethods)
        End Get
    End Property

    Public ReadOnly Property DepreciationPlans As DepreciationPlans
        Get
            If GetCollection("DepreciationPlans") Is Nothing Then SetCollection("DepreciationPlans", New DepreciationPlans(Me))
            Return CType(GetCollection("DepreciationPlans"), DepreciationPlans)
        End Get
    End Property

    Public ReadOnly Property DepreciationPlansNld(noLoadData As Boolean) As DepreciationPlans
        Get
            If GetCollection("DepreciationPlansNld") Is Nothing Then SetCollection("DepreciationPlansNld", New DepreciationPlans(Me, noLoadData))
            Return CType(GetCollection("DepreciationPlansNld"), DepreciationPlans)
        End Get
    End Property

    Public ReadOnly Property FibuConnections As FibuConnections
        Get
            If GetCollection("FibuConnections") Is Nothing Then SetCollection("FibuConnections", New FibuConnections(Me))
            Return CType(GetCollection("FibuConnections"), FibuConnections)
        End Get
    End Property

    Public ReadOnly Property FibuConnectionsNld(noLoadData As Boolean) As FibuConnections
        Get
            If GetCollection("FibuConnectionsNld") Is Nothing Then SetCollection("FibuConnectionsNld", New FibuConnections(Me, noLoadData))
            Return CType(GetCollection("FibuConnectionsNld"), FibuConnections)
        End Get
    End Property

    Public ReadOnly Property FileStorage As FileStorage
        Get
            If GetCollection("FileStorage") Is Nothing Then SetCollection("FileStorage", New FileStorage(Me))
            Return CType(GetCollection("FileStorage"), FileStorage)
        End Get
    End Property

    Public ReadOnly Property FileStorageNld(noLoadData As Boolean) As FileStorage
        Get
            If GetCollection("FileStorageNld") Is Nothing Then SetCollection("FileStorageNld", New FileStorage(Me, noLoadData))
            Return CType(GetCollection("FileStorageNld"), FileStorage)
        End Get
    End Property

    Public ReadOnly Property Frequencies As Frequencies
        Get
            If GetCollection("Frequencies") Is Nothing Then SetCollection("Frequencies", New Frequencies(Me))
            Return CType(GetCollection("Frequencies"), Frequencies)
        End Get
    End Property

    Public ReadOnly Property FrequenciesNld(noLoadData As Boolean) As Frequencies
        Get
            If GetCollection("FrequenciesNld") Is Nothing Then SetCollection("FrequenciesNld", New Frequencies(Me, noLoadData))
            Return CType(GetCollection("FrequenciesNld"), Frequencies)
        End Get
    End Property

    Public ReadOnly Property Groups As Groups
        Get
            If GetCollection("Groups") Is Nothing Then SetCollection("Groups", New Groups(Me))
            Return CType(GetCollection("Groups"), Groups)
        End Get
    End Property

    Public ReadOnly Property GroupsNld(noLoadData As Boolean) As Groups
        Get
            If GetCollection("GroupsNld") Is Nothing Then SetCollection("GroupsNld", New Groups(Me, noLoadData))
            Return CType(GetCollection("GroupsNld"), Groups)
        End Get
    End Property

    Public ReadOnly Property Locations As Locations
        Get
            If GetCollection("Locations") Is Nothing Then SetCollection("Locations", New Locations(Me))
            Return CType(GetCollection("Locations"), Locations)
        End Get
    End Property

    Public ReadOnly Property LocationsNld(noLoadData As Boolean) As Locations
        Get
            If GetCollection("LocationsNld") Is Nothing Then SetCollection("LocationsNld", New Locations(Me, noLoadData))
            Return CType(GetCollection("LocationsNld"), Locations)
        End Get
    End Property

    Public ReadOnly Property ManualMethodValues As ManualMethodValues
        Get
            If GetCollection("ManualMethodValues") Is Nothing Then SetCollection("ManualMethodValues", New ManualMethodValues(Me))
            Return CType(GetCollection("ManualMethodValues"), ManualMethodValues)
        End Get
    End Property

    Public ReadOnly Property ManualMethodValuesNld(noLoadData As Boolean) As ManualMethodValues
        Get
            If GetCollection("ManualMethodValuesNld") Is Nothing Then SetCollection("ManualMethodValuesNld", New ManualMethodValues(Me, noLoadData))
            Return CType(GetCollection("ManualMethodValuesNld"), ManualMethodValues)
        End Get
    End Property

    Public ReadOnly Property OpenInvoices As OpenInvoices
        Get
            If GetCollection("OpenInvoices") Is Nothing Then SetCollection("OpenInvoices", New OpenInvoices(Me))
            Return CType(GetCollection("OpenInvoices"), OpenInvoices)
        End Get
    End Property

    Public ReadOnly Property OpenInvoicesNld(noLoadData As Boolean) As OpenInvoices
        Get
            If GetCollection("OpenInvoicesNld") Is Nothing Then SetCollection("OpenInvoicesNld", New OpenInvoices(Me, noLoadData))
            Return CType(GetCollection("OpenInvoicesNld"), OpenInvoices)
        End Get
    End Property

    Public ReadOnly Property OrganizationalUnits As OrganizationalUnits
        Get
            If GetCollection("OrganizationalUnits") Is Nothing Then SetCollection("OrganizationalUnits", New OrganizationalUnits(Me))
            Return CType(GetCollection("OrganizationalUnits"), OrganizationalUnits)
        End Get
    End Property

    Public ReadOnly Property OrganizationalUnitsNld(noLoadData As Boolean) As OrganizationalUnits
        Get
            If GetCollection("OrganizationalUnitsNld") Is Nothing Then SetCollection("OrganizationalUnitsNld", New OrganizationalUnits(Me, noLoadData))
            Return CType(GetCollection("OrganizationalUnitsNld"), OrganizationalUnits)
        End Get
    End Property

    Public ReadOnly Property PoolAccounts As PoolAccounts
        Get
            If GetCollection("PoolAccounts") Is Nothing Then SetCollection("PoolAccounts", New PoolAccounts(Me))
            Return CType(GetCollection("PoolAccounts"), PoolAccounts)
        End Get
    End Property

    Public ReadOnly Property PoolAccountsNld(noLoadData As Boolean) As PoolAccounts
        Get
            If GetCollection("PoolAccountsNld") Is Nothing Then SetCollection("PoolAccountsNld", New PoolAccounts(Me, noLoadData))
            Return CType(GetCollection("PoolAccountsNld"), PoolAccounts)
        End Get
    End Property

    Public ReadOnly Property AnlProperties As AnlProperties
        Get
            If GetCollection("AnlProperties") Is Nothing Then SetCollection("AnlProperties", New AnlProperties(Me))
            Return CType(GetCollection("AnlProperties"), AnlProperties)
        End Get
    End Property

    Public ReadOnly Property AnlPropertiesNld(noLoadData As Boolean) As AnlProperties
        Get
            If GetCollection("AnlPropertiesNld") Is Nothing Then SetCollection("AnlPropertiesNld", New AnlProperties(Me, noLoadData))
            Return CType(GetCollection("AnlPropertiesNld"), AnlProperties)
        End Get
    End Property

    ''' <summary>
    ''' The explicit interface members below return the public properties instead of building
    ''' collections, so interface callers and class callers share the same cached instances, and the
    ''' Nld variants keep the first-call rule for their flag.
    ''' </summary>
    Private ReadOnly Property IApplication_AccountRanges As IAccountRanges Implements IApplication.AccountRanges
        Get
            Return Me.AccountRanges
        End Get
    End Property

    Private ReadOnly Property IApplication_AccountRangesNld(noLoadData As Boolean) As IAccountRanges Implements IApplication.AccountRangesNld
        Get
            Return Me.AccountRangesNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_Accounts As IAccounts Implements IApplication.Accounts
        Get
            Return Me.Accounts
        End Get
    End Property

    Private ReadOnly Property IApplication_AccountsNld(noLoadData As Boolean) As IAccounts Implements IApplication.AccountsNld
        Get
            Return AccountsNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_Assets As IAssets Implements IApplication.Assets
        Get
            Return Me.Assets
        End Get
    End Property

    Private ReadOnly Property IApplication_AssetsNld(noLoadData As Boolean) As IAssets Implements IApplication.AssetsNld
        Get
            Return AssetsNld(noLoadData)
        End Get
    End Property

    ''' <summary>
    ''' Some interface members, such as this one, return the concrete collection type rather than an
    ''' interface type, matching the signature they implement.
    ''' </summary>
    Private ReadOnly Property IApplication_BookingGroupProfiles As BookingGroupProfiles Implements IApplication.BookingGroupProfiles
        Get
            Return Me.BookingGroupProfiles
        End Get
    End Property

    Private ReadOnly Property IApplication_BookingGroupProfilesNld(noLoadData As Boolean) As BookingGroupProfiles Implements IApplication.BookingGroupProfilesNld
        Get
            Return BookingGroupProfilesNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_BookingGroups As BookingGroups Implements IApplication.BookingGroups
        Get
            Return Me.BookingGroups
        End Get
    End Property

    Private ReadOnly Property IApplication_BookingGroupsNld(noLoadData As Boolean) As BookingGroups Implements IApplication.BookingGroupsNld
        Get
            Return BookingGroupsNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_Bookings As IBookings Implements IApplication.Bookings
        Get
            Return Me.Bookings
        End Get
    End Property

    Private ReadOnly Property IApplication_BookingsNld(noLoadData As Boolean) As IBookings Implements IApplication.BookingsNld
        Get
            Return BookingsNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_BusinessYears As IBusinessYears Implements IApplication.BusinessYears
        Get
            Return Me.BusinessYears
        End Get
    End Property

    Private ReadOnly Property IApplication_BusinessYearsNld(noLoadData As Boolean) As IBusinessYears Implements IApplication.BusinessYearsNld
        Get
            Return BusinessYearsNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_Clients As IClients Implements IApplication.Clients
        Get
            Return Me.Clients
        End Get
    End Property

    Private ReadOnly Property IApplication_ClientsNld(noLoadData As Boolean) As IClients Implements IApplication.ClientsNld
        Get
            Return ClientsNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_ContactTypes As ContactTypes Implements IApplication.ContactTypes
        Get
            Return Me.ContactTypes
        End Get
    End Property

    Private ReadOnly Property IApplication_ContactTypesNld(noLoadData As Boolean) As ContactTypes Implements IApplication.ContactTypesNld
        Get
            Return ContactTypesNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_CrediCaptureAccounts As ICrediCaptureAccounts Implements IApplication.CrediCaptureAccounts
        Get
            Return Me.CrediCaptureAccounts
        End Get
    End Property

    Private ReadOnly Property IApplication_CrediCaptureAccountsNld(noLoadData As Boolean) As ICrediCaptureAccounts Implements IApplication.CrediCaptureAccountsNld
        Get
            Return CrediCaptureAccountsNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_CustomFields As ICustomFields Implements IApplication.CustomFields
        Get
            Return Me.CustomFields
        End Get
    End Property

    Private ReadOnly Property IApplication_CustomFieldsNld(noLoadData As Boolean) As ICustomFields Implements IApplication.CustomFieldsNld
        Get
            Return CustomFieldsNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_CustomFieldValues As ICustomFieldValues Implements IApplication.CustomFieldValues
        Get
            Return Me.CustomFieldValues
        End Get
    End Property

    Private ReadOnly Property IApplication_CustomFieldValuesNld(noLoadData As Boolean) As ICustomFieldValues Implements IApplication.CustomFieldValuesNld
        Get
            Return CustomFieldValuesNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_DepreciationMethods As IDepreciationMethods Implements IApplication.DepreciationMethods
        Get
            Return Me.DepreciationMethods
        End Get
    End Property

    Private ReadOnly Property IApplication_DepreciationMethodsNld(noLoadData As Boolean) As IDepreciationMethods Implements IApplication.DepreciationMethodsNld
        Get
            Return DepreciationMethodsNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_DepreciationPlans As IDepreciationPlans Implements IApplication.DepreciationPlans
        Get
            Return Me.DepreciationPlans
        End Get
    End Property

    Private ReadOnly Property IApplication_DepreciationPlansNld(noLoadData As Boolean) As IDepreciationPlans Implements IApplication.DepreciationPlansNld
        Get
            Return DepreciationPlansNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_FibuConnections As IFibuConnections Implements IApplication.FibuConnections
        Get
            Return Me.FibuConnections
        End Get
    End Property

    Private ReadOnly Property IApplication_FibuConnectionsNld(noLoadData As Boolean) As IFibuConnections Implements IApplication.FibuConnectionsNld
        Get
            Return FibuConnectionsNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_FileStorage As IFileStorage Implements IApplication.FileStorage
        Get
            Return Me.FileStorage
        End Get
    End Property

    Private ReadOnly Property IApplication_FileStorageNld(noLoadData As Boolean) As IFileStorage Implements IApplication.FileStorageNld
        Get
            Return FileStorageNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_Frequencies As IFrequencies Implements IApplication.Frequencies
        Get
            Return Me.Frequencies
        End Get
    End Property

    Private ReadOnly Property IApplication_FrequenciesNld(noLoadData As Boolean) As IFrequencies Implements IApplication.FrequenciesNld
        Get
            Return FrequenciesNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_Groups As IGroups Implements IApplication.Groups
        Get
            Return Me.Groups
        End Get
    End Property

    Private ReadOnly Property IApplication_GroupsNld(noLoadData As Boolean) As IGroups Implements IApplication.GroupsNld
        Get
            Return GroupsNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_Locations As ILocations Implements IApplication.Locations
        Get
            Return Me.Locations
        End Get
    End Property

    Private ReadOnly Property IApplication_LocationsNld(noLoadData As Boolean) As ILocations Implements IApplication.LocationsNld
        Get
            Return LocationsNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_ManualMethodValues As IManualMethodValues Implements IApplication.ManualMethodValues
        Get
            Return Me.ManualMethodValues
        End Get
    End Property

    Private ReadOnly Property IApplication_ManualMethodValuesNld(noLoadData As Boolean) As IManualMethodValues Implements IApplication.ManualMethodValuesNld
        Get
            Return ManualMethodValuesNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_OpenInvoices As IOpenInvoices Implements IApplication.OpenInvoices
        Get
            Return Me.OpenInvoices
        End Get
    End Property

    Private ReadOnly Property IApplication_OpenInvoicesNld(noLoadData As Boolean) As IOpenInvoices Implements IApplication.OpenInvoicesNld
        Get
            Return OpenInvoicesNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_OrganizationalUnits As IOrganizationalUnits Implements IApplication.OrganizationalUnits
        Get
            Return Me.OrganizationalUnits
        End Get
    End Property

    Private ReadOnly Property IApplication_OrganizationalUnitsNld(noLoadData As Boolean) As IOrganizationalUnits Implements IApplication.OrganizationalUnitsNld
        Get
            Return OrganizationalUnitsNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_PoolAccounts As IPoolAccounts Implements IApplication.PoolAccounts
        Get
            Return Me.PoolAccounts
        End Get
    End Property

    Private ReadOnly Property IApplication_PoolAccountsNld(noLoadData As Boolean) As IPoolAccounts Implements IApplication.PoolAccountsNld
        Get
            Return PoolAccountsNld(noLoadData)
        End Get
    End Property

    Private ReadOnly Property IApplication_AnlProperties As AnlProperties Implements IApplication.AnlProperties
        Get
            Return Me.AnlProperties
        End Get
    End Property

    Private ReadOnly Property IApplication_AnlPropertiesNld(noLoadData As Boolean) As AnlProperties Implements IApplication.AnlPropertiesNld
        Get
            Return AnlPropertiesNld(noLoadData)
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Sets the product number used for labels and messages, loads the database schema from the
    ''' embedded resource and creates the security object before MyBase.Init runs, so the base
    ''' initialisation already finds all three in place.
    ''' </summary>
    Protected Overrides Sub Init()

        GetLabelsMessages.ProductNumber = Products.Columna

        DS.LoadDbdfFromResx(FileResources.ColumnaDBShema)

        _security = New Ixtelix.Security.Security(Products.Columna)

        MyBase.Init()

    End Sub

#End Region

#Region "Properties"

    Public Property ProfileName As String Implements IApplication.ProfileName
        Get
            Return _profileName
        End Get
        Set
            ' A change is raised only when the value differs. VB string comparison treats Nothing
            ' and an empty string as equal, so setting "" on a fresh instance raises nothing and
            ' leaves ConnectionInfo at Nothing.
            If _profileName <> Value Then
                _profileName = Value
                OnPropertyChanged("ProfileName")
            End If
        End Set
    End Property

    Public ReadOnly Property ConnectionInfo As ConnectionInfo
        Get
            Return _connectionInfo
        End Get
    End Property

    Public ReadOnly Property DatabaseType As DatabaseType
        Get
            ' Falls back to MSSQLServer while no profile has been chosen; otherwise the type comes
            ' from the stored settings of the chosen profile.
            Return If(ConnectionInfo Is Nothing, DatabaseType.MSSQLServer, ConnectionInfo.CesProfile.DBType)
        End Get
    End Property

    Private ReadOnly Property IApplication_ConnectionString As String Implements IApplication.ConnectionString
        Get
            Return MyBase.ConnectionString
        End Get
    End Property

    Public ReadOnly Property LicensedCustomerName As String Implements IApplication.LicensedCustomerName
        Get
            Dim licData = LicReaderManager.License
            ' Returns an empty string rather than Nothing when no license is loaded or the license
            ' carries no customer name.
            Return If(licData Is Nothing OrElse licData.FullCustomerName Is Nothing, String.Empty, licData.FullCustomerName)
        End Get
    End Property

    Public ReadOnly Property LicReaderManager As LicReaderManager
        Get
            ' Created on first access and kept for the lifetime of this object; ReadLicense reads
            ' into this same reader.
            If _licReaderManager Is Nothing Then _licReaderManager = New LicReaderManager()
            Return _licReaderManager
        End Get
    End Property

    Public ReadOnly Property LicCheckManager As LicCheckManager
        Get
            ' Set up only while the field is empty: the manager gets the current provider and
            ' connection string, then InitManager with the activable modules and the license
            ' reader. If InitManager fails, the field returns to Nothing and Nothing is returned,
            ' so every later read repeats SetConnection and InitManager until one succeeds.
            ' Callers such as RegisterSignIn therefore test the property for Nothing first.
            If _licCheckManager Is Nothing Then
                _licCheckManager = New LicCheckManager()
                _licCheckManager.SetConnection(ProviderName, ConnectionString)
                Dim actModules = Me.ActivableModules
                If Not _licCheckManager.InitManager(actModules, LicReaderManager) Then
                    _licCheckManager = Nothing
                End If
            End If
            Return _licCheckManager
        End Get
    End Property

    Public ReadOnly Property ActivableModules As List(Of LicensedModule)
        Get
            ' Built once from the loaded license: only valid modules whose Code lies from 1000
            ' through 1999 are kept, so 1000 and 1999 are included and 2000 is not. Without a
            ' license or module list an empty list is cached, and it stays empty until ReadLicense
            ' clears the cache.
            If _activableModules Is Nothing Then
                _activableModules = New List(Of LicensedModule)()
                If LicReaderManager.License Is Nothing Then Return _activableModules
                Dim modules = LicReaderManager.ValidModules
                If modules Is Nothing Then Return _activableModules
                For Each licMod In modules
                    If licMod IsNot Nothing AndAlso licMod.Code >= 1000 AndAlso licMod.Code < 2000 Then
                        _activableModules.Add(licMod)
                    End If
                Next
            End If
            Return _activableModules
        End Get
    End Property

    Public ReadOnly Property IsViewOnly As Boolean Implements IApplication.IsViewOnly
        Get
            Return LicReaderManager.ExecutionMode = LicReader.ExecutionMode.ViewOnly
        End Get
    End Property

    Public ReadOnly Property LicenseMode As LicenseMode
        Get
            ' Maps the activated module code to a mode: 1000 gives Expert, 1001 Finance and 1002
            ' Inventory. A missing check manager, a missing activated module or any other code,
            ' such as 1003, gives Unknown. Reading this property may create the check manager.
            Dim actModule = LicCheckManager?.ActivatedModule
            If actModule Is Nothing Then
                Return Ixtelix.Columna.Api.LicenseMode.Unknown
            End If
            Select Case actModule.CodeOnly.ToString()
                Case "1000"
                    Return Ixtelix.Columna.Api.LicenseMode.Expert
                Case "1001"
                    Return Ixtelix.Columna.Api.LicenseMode.Finance
                Case "1002"
                    Return Ixtelix.Columna.Api.LicenseMode.Inventory
                Case Else
                    Return Ixtelix.Columna.Api.LicenseMode.Unknown
            End Select
        End Get
    End Property

    Private ReadOnly Property Security As Ixtelix.Security.Security
        Get
            Return _security
        End Get
    End Property

    Public ReadOnly Property SelectedClient As Client Implements IApplication.SelectedClient
        Get
            ' Not cached: each read looks the client up again by ClientNumber, so it follows a
            ' number change at once.
            Return Clients.ItemById(ClientNumber)
        End Get
    End Property

    Public ReadOnly Property SelectedBusinessYear As BusinessYear Implements IApplication.SelectedBusinessYear
        Get
            ' The year is cached in _selBusinessYear. With no selected client, Nothing is returned
            ' without caching, so a later read tries again once a client exists. The year is
            ' looked up in the client's own BusinessYears, not in the top-level BusinessYears
            ' collection.
            If _selBusinessYear Is Nothing Then
                If SelectedClient Is Nothing Then Return Nothing
                _selBusinessYear = SelectedClient.BusinessYears.ItemById(BusinessYearNr)
            End If
            Return _selBusinessYear
        End Get
    End Property

#Region "Root Objects"

    Public ReadOnly Property RootGroups As Groups
        Get
            If GetCollection("RootGroups") Is Nothing Then
                ' The root view is created once. It gets a query that keeps groups that are not
                ' subgroups, ordered by Order1, plus the order field name and the full Groups
                ' collection. The query is passed as a function, so it runs over Groups only when
                ' the view evaluates it. RootLocations and RootOrgUnits follow the same pattern
                ' with Order2 and Order3.
                SetCollection("RootGroups", New Groups(Me, Function() (From itm In Groups Where Not itm.IsSubGroup Order By itm.Order1), "Order1", Groups))
            End If
            Return CType(GetCollection("RootGroups"), Groups)
        End Get
    End Property

    Public ReadOnly Property RootLocations As Locations
        Get
            If GetCollection("RootLocations") Is Nothing Then
                SetCollection("RootLocations", New Locations(Me, Function() (From itm In Locations Where Not itm.IsSubLocation Order By itm.Order2), "Order2", Locations))
            End If
            Return CType(GetCollection("RootLocations"), Locations)
        End Get
    End Property

    Public ReadOnly Property RootOrgUnits As OrganizationalUnits
        Get
            If GetCollection("RootOrgUnits") Is Nothing Then
                SetCollection("RootOrgUnits", New OrganizationalUnits(Me, Function() (From itm In OrganizationalUnits Where Not itm.IsSubOrgUnit Order By itm.Order3), "Order3", OrganizationalUnits))
            End If
            Return CType(GetCollection("RootOrgUnits"), OrganizationalUnits)
        End Get
    End Property

#End Region

#End Region

#Region "Editor Helper"

    Public Property FilterHelper As SearchAndFilterHelper
        Get
            Return _filterHelper
        End Get
        Set
            ' Object.Equals uses the helper's own Equals, so assigning an equal but different
            ' instance keeps the old one and raises nothing; two Nothing values also count as
            ' equal.
            If Not Object.Equals(Value, _filterHelper) Then
                _filterHelper = Value
                OnPropertyChanged("FilterHelper")
            End If
        End Set
    End Property

    Public ReadOnly Property TreeSort As TreeSortValue
        Get
            ' Recomputed from the stored property on every read. UpdateTreeSort is the path that
            ' saves a change and asks the tree to refresh.
            Return GetTreeSort()
        End Get
    End Property

    Public Property RefreshTree() As Boolean
        Get
            Return _refreshTree
        End Get
        Set
            ' Unlike the other setters, this one raises a change even when the value is unchanged,
            ' so setting True again still signals a refresh.
            _refreshTree = Value
            OnPropertyChanged("RefreshTree")
        End Set
    End Property

    Public ReadOnly Property HasFibuConnections As Boolean
        Get
            ' Returns False when no year is selected, when the year has no connection collection,
            ' or when that collection is empty.
            If SelectedBusinessYear Is Nothing Then
                Return False
            ElseIf SelectedBusinessYear.FibuConnections Is Nothing Then
                Return False
            Else
                Return SelectedBusinessYear.FibuConnections.Count > 0
            End If
        End Get
    End Property

#End Region

    Public ReadOnly Property ContactTypesCollection As ContactTypes
        Get
            If GetCollection("ContactTypesCollection") Is Nothing Then
                ' The language code is read from the registry once, when the view is first built,
                ' and captured in the query; a blank value falls back to "D".
                ' ResetContactTypesCollection drops the view, and it runs on every client change,
                ' so the next read picks up a changed registry value.
                Dim langCode = GetLanguageCode()
                If String.IsNullOrWhiteSpace(langCode) Then langCode = "D"
                SetCollection("ContactTypesCollection", New ContactTypes(Me, Function() (From itm In ContactTypes Where itm.LanguageCode = langCode), "Id", ContactTypes))
            End If
            Return CType(GetCollection("ContactTypesCollection"), ContactTypes)
        End Get
    End Property

    Public Shared ReadOnly Property IsSageStart() As Boolean
        Get
            ' Looks for the marker file anlsgstartlic.txt in the Prgdir folder under the native
            ' registry view, then under Wow6432Node, the 32-bit view on 64-bit Windows. A missing
            ' key or value leaves the directory part empty, so only "\anlsgstartlic.txt" is
            ' checked for that view.
            Dim lDatPath As String = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\IXTELIX\Anlage\Projekt", "Prgdir", ""))
            If File.Exists(lDatPath & "\anlsgstartlic.txt") Then
                Return True
            ElseIf File.Exists(CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\IXTELIX\Anlage\Projekt", "Prgdir", "")) & "\anlsgstartlic.txt") Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

#Region "Methods"

    Friend Shared Function ConvertBoolean(value As Integer) As Boolean
        ' Only 1 maps to True; 0, 2 and -1 all map to False. The Boolean overload maps back to 1
        ' or 0.
        Return If(value = 1, True, False)
    End Function

    Friend Shared Function ConvertBoolean(value As Boolean) As Integer
        Return If(value, 1, 0)
    End Function

    Public Sub SetDisplayLanguage(langCode As String) Implements IApplication.SetDisplayLanguage
        ' Accepts exactly one character: a blank code, or a longer one such as "FR", leaves the
        ' culture unchanged. The match is case-sensitive, so "f" and "D" both fall through to
        ' de-CH.
        If String.IsNullOrWhiteSpace(langCode) OrElse langCode.Length <> 1 Then Exit Sub

        Dim newCulture As CultureInfo
        Select Case langCode(0)
            Case "F"c
                newCulture = CultureInfo.GetCultureInfo("fr-CH")
            Case "I"c
                newCulture = CultureInfo.GetCultureInfo("it-CH")
            Case "E"c
                newCulture = CultureInfo.GetCultureInfo("en-US")
            Case Else
                newCulture = CultureInfo.GetCultureInfo("de-CH")
        End Select


        ' Only the calling thread and the Windows Forms application culture change; other threads
        ' keep the culture they have.
        Thread.CurrentThread.CurrentUICulture = newCulture
        Thread.CurrentThread.CurrentCulture = newCulture
        System.Windows.Forms.Application.CurrentCulture = newCulture

    End Sub

    Public Sub RegisterSignIn(appLogin As String) Implements IApplication.RegisterSignIn
        ' Reading LicCheckManager may create and initialise it; if that fails, no sign-in entry is
        ' written at all.
        If LicCheckManager Is Nothing Then Exit Sub
        ' The entry starts as SignIn, and any failing step below turns it into Failed; nothing
        ' turns it back.
        Dim lcEntryType As EntryType = EntryType.SignIn
        Dim errorMessage As String = ""
        Dim serverName As String = ""
        Dim dbName As String = ""
        Dim dbUserName As String = ""
        ' Failures are recorded rather than thrown. A profile that cannot be read marks the entry
        ' Failed and leaves server, database and user blank. A later failure on the module code
        ' overwrites the message, so only the last reason is logged.
        Try
            Dim cesInfo As New ConnectionInfo With {
                .ProfileName = ProfileName
            }
            serverName = cesInfo.CesProfile.DBServerName
            dbName = cesInfo.CesProfile.DBName
            dbUserName = cesInfo.CesProfile.DBUser

        Catch ex As Exception
            lcEntryType = EntryType.Failed
            errorMessage = "It wasn't possible to retrieve the DB settings for the Application."
            'Don't throw the exception. Instead log the Sign In attempt as failed and continue
        End Try

        ' Module code 0 is sent whenever no code could be read.
        Dim activatedModuleCode As Integer = 0
        Dim actModule = LicCheckManager?.ActivatedModule
        If actModule Is Nothing Then
            lcEntryType = EntryType.Failed
            errorMessage = "The activated module for the Device is missing."
        Else
            Try
                ' CodeOnly is read inside a Try, so a failing conversion only marks the entry
                ' Failed and keeps the module code at 0.
                activatedModuleCode = actModule.CodeOnly
            Catch ex As Exception
                lcEntryType = EntryType.Failed
                errorMessage = "It wasn't possible to convert the Activated Module Code to Integer."
                'Don't throw the exception. Instead log the Sign In attempt as failed and continue
            End Try
        End If

        ' The sign-in entry goes through StartTimerToCreateLCProofEntry with True, while sign-off
        ' writes through CreateLCProofEntry with False.
        LicCheckManager.StartTimerToCreateLCProofEntry(lcEntryType, True, dbUserName, dbName, serverName, appLogin, activatedModuleCode, errorMessage)
    End Sub

    Public Sub RegisterSignOff(appLogin As String) Implements IApplication.RegisterSignOff
        If LicCheckManager Is Nothing Then Exit Sub
        ' Uses the current profile and the shared check manager;
        ' RegisterSignOffWithProfileNameChanged uses the previous profile instead.
        RegisterSignOff(appLogin, ProfileName, LicCheckManager)
    End Sub

    Public Sub RegisterSignOffWithProfileNameChanged(appLogin As String, lastProfileName As String) Implements IApplication.RegisterSignOffWithProfileNameChanged
        ' Unlike the sign-in path, a previous profile that cannot be loaded is thrown as an
        ' exception, before any entry is written.
        Dim oldCesInfo As New ConnectionInfo()
        Try
            oldCesInfo.ProfileName = lastProfileName
        Catch ex As Exception
            Throw New Exception("It wasn't possible to retrieve the last db settings used before the change.")
        End Try
        ' A separate manager is built for the previous profile's connection. It only gets
        ' SetConnection, not InitManager, and the shared _licCheckManager is left untouched.
        Dim oldLicCheckManager As New LicCheckManager()
        oldLicCheckManager.SetConnection(oldCesInfo.ProviderName, oldCesInfo.ConnectionString)
        RegisterSignOff(appLogin, lastProfileName, oldLicCheckManager)
    End Sub

    Private Sub RegisterSignOff(appLogin As String, signOffProfileName As String, licCheckMngr As LicCheckManager)
        If licCheckMngr Is Nothing Then Throw New ArgumentNullException("LicCheckManager has not been initialized.")
        ' As in sign-in, the entry type starts as EntryType.SignIn and changes only to Failed,
        ' with the same blank fields and last-message rule.
        Dim lcEntryType As EntryType = EntryType.SignIn
        Dim errorMessage As String = ""
        Dim serverName As String = ""
        Dim dbName As String = ""
        Dim dbUserName As String = ""
        Try
            Dim cesInfo As New ConnectionInfo With {
                .ProfileName = signOffProfileName
            }
            serverName = cesInfo.CesProfile.DBServerName
            dbName = cesInfo.CesProfile.DBName
            dbUserName = cesInfo.CesProfile.DBUser

        Catch ex As Exception
            lcEntryType = EntryType.Failed
            errorMessage = "It wasn't possible to retrieve the DB settings for the Application."
            'Don't throw the exception. Instead log the Sign Off attempt as failed and continue
        End Try
        Dim activatedModuleCode As Integer = 0
        Dim actModule = licCheckMngr?.ActivatedModule
        If actModule Is Nothing Then
            lcEntryType = EntryType.Failed
            errorMessage = "The activated module for the Device is missing."

        Else
            Try
                activatedModuleCode = actModule.CodeOnly
            Catch ex As Exception
                lcEntryType = EntryType.Failed
                errorMessage = "It wasn't possible to convert the Activated Module Code to Integer."
                'Don't throw the exception. Instead log the Sign Off attempt as failed and continue
            End Try
        End If

        ' The entry is written directly rather than through a timer, with False as the second
        ' argument.
        licCheckMngr.CreateLCProofEntry(lcEntryType, False, dbUserName, dbName, serverName, appLogin, activatedModuleCode, errorMessage)
    End Sub

    Public Function ReadLicense() As Integer Implements IApplication.ReadLicense
        ' Both caches are cleared first, so ActivableModules and LicCheckManager are rebuilt from
        ' the newly read license on their next access.
        _activableModules = Nothing
        _licCheckManager = Nothing

        'Parameter control
        Dim licDirectory = RegistryAccessHelper.GetLicenseDirectoryFromRegistry()
        ' The licence directory from the registry is used only if it contains ANLLIC.lic.
        ' Otherwise, including when the registry value is empty, the common application data
        ' folder Ixtelix\Columna\Data is used.
        If String.IsNullOrWhiteSpace(licDirectory) Then
            licDirectory = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Ixtelix", "Columna", "Data")
        ElseIf IO.File.Exists(IO.Path.Combine(licDirectory, "ANLLIC.lic")) = False Then
            licDirectory = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Ixtelix", "Columna", "Data")
        End If
        'get the major and minor values of the client assembly
        Trace.WriteLine("License Directory Path: " & licDirectory)
        ' The license directory and the assembly version are traced before the read, so the log
        ' shows which file and version were used.
        Trace.WriteLine(GetType(Application).Assembly.GetName().Version.ToString())

        ' The client version is built as major.minor and parsed with the invariant culture, so
        ' version 5.3.x.y becomes 5.3 whatever decimal separator the culture set by
        ' SetDisplayLanguage uses.
        Dim major As Integer = GetType(Application).Assembly.GetName().Version.Major
        Dim minor As Integer = GetType(Application).Assembly.GetName().Version.Minor
        Dim clientVersion As Single
        Trace.WriteLine(Assembly.GetExecutingAssembly().GetName())
        clientVersion = System.Single.Parse(String.Format("{0}.{1}", major, minor), System.Globalization.CultureInfo.InvariantCulture)

        ' The license file is always ANLLIC.lic inside the chosen directory, read with the fixed
        ' argument "2000" and the client version.
        Dim licExecMode = LicReaderManager.ReadLicense(IO.Path.Combine(licDirectory, "ANLLIC.lic"), "2000", clientVersion)


        ' When the reader returns mode value 4, CesHelper.CreateDemoProfileWhenMissing is called;
        ' if it returns False, the result becomes mode value 1. Any other mode is returned
        ' unchanged as its integer value.
        If CInt(licExecMode) = 4 Then


            If CesHelper.CreateDemoProfileWhenMissing(Products.Columna) = False Then
                licExecMode = CType(1, Ixtelix.LicReader.ExecutionMode)
            End If
        End If
        Return CInt(licExecMode)

    End Function

    Public Function GetValidModuleQuantity(code As Integer) As Integer Implements IApplication.GetValidModuleQuantity
        ' Throws when the reader holds no module list. The first module with a matching Code
        ' decides the result: its UserQuantity when NumberUsed is set, otherwise 1. A code that is
        ' not in the list gives 0.
        If LicReaderManager.ValidModules Is Nothing Then
            Throw New ArgumentNullException("The list of licensed modules has not been loaded.")
        End If
        For Each licModule In LicReaderManager.ValidModules
            If licModule.Code = code Then
                If licModule.NumberUsed = True Then
                    Return licModule.UserQuantity
                Else
                    Return 1
                End If
            End If
        Next
        Return 0
    End Function

    Public Function GetActivatedModuleCode() As String Implements IApplication.GetActivatedModuleCode

        ' Returns an empty string when there is no check manager, no activated module list, an
        ' empty list or an empty first entry. Otherwise only the first activated module's code is
        ' returned.
        If LicCheckManager Is Nothing Then
            Return ""
        End If
        If LicCheckManager?.ActivatedModules Is Nothing OrElse LicCheckManager.ActivatedModules.Count = 0 Then
            Return ""
        End If
        Dim activeModule = LicCheckManager.ActivatedModules(0)
        If activeModule Is Nothing Then
            Return ""
        Else
            Return activeModule.CodeOnly.ToString()
        End If
    End Function

    Public Function GetFibuType() As Integer
        ' Reads dver_num from the def_ver row keyed 'fibu_typ', directly on the instance from
        ' AnlDataSet.GetInstance.
        Return CType(AnlDataSet.GetInstance.ExecuteScalar("Select dver_num FROM def_ver WHERE dver_key = 'fibu_typ'"), Integer)
    End Function

    Public Function GetCountOfMonths(startDate As Date, endDate As Date) As Integer Implements IApplication.GetCountOfMonths
        ' Counts month boundaries from startDate to the first day of the month after endDate, so a
        ' partial last month counts in full. For example, 15 January 2023 to 31 December 2023
        ' gives 1 January 2024 and 12 months, and 10 March to 2 May gives 1 June and 3 months.
        Return DateDiff(DateInterval.Month, startDate, GetDateAfterLastMonth(endDate))
    End Function

    Public Function GetCountOfQuarters(startDate As Date, endDate As Date) As Integer Implements IApplication.GetCountOfQuarters
        Dim totalMonths As Integer = DateDiff(DateInterval.Month, startDate, GetDateAfterLastMonth(endDate))
        ' Rounds up to whole quarters: 12 months give 4, and 7 months give 6 / 3 + 1 = 3. Both
        ' divisions are exact, so CInt has nothing to round.
        Dim remain = totalMonths Mod 3
        If remain = 0 Then
            Return CInt(totalMonths / 3)
        Else
            Return CInt((totalMonths - remain) / 3 + 1)
        End If
    End Function

    Public Function GetCountOfSemesters(startDate As Date, endDate As Date) As Integer Implements IApplication.GetCountOfSemesters
        ' Rounds quarters up to half-years the same way: 3 quarters give 2, and 4 give 2. Because
        ' quarters are already rounded up, 7 months give 3 quarters and then 2 semesters.
        Dim totalQuarter = GetCountOfQuarters(startDate, endDate)
        Dim remain = totalQuarter Mod 2
        If remain = 0 Then
            Return CInt(totalQuarter / 2)
        Else
            Return CInt((totalQuarter - remain) / 2 + 1)
        End If
    End Function

    Public Function IsValidDate(curDate As Date) As Boolean
        If SelectedBusinessYear Is Nothing Then Throw New InvalidOperationException("Es wurde kein GJ ausgewählt!")
        ' Both ends are inclusive, so the first and last day of the business year are valid;
        ' having no selected year is an error, not False.
        If curDate < SelectedBusinessYear.Beginning OrElse curDate > SelectedBusinessYear.Ending Then Return False
        Return True
    End Function

    Public Function GetPeriodDate(period As Integer, curDate As Date) As Date
        ' Period codes are 1 yearly, 2 half-yearly, 3 quarterly and 4 monthly, and the date must
        ' lie inside the selected business year.
        If period < 1 OrElse period > 4 Then Throw New ArgumentException("Ungültige Periode. Gültige Werte sind: 1 = jährlich, 2 = halbjährlich, 3 = vierteljährlich, 4 = monatlich", "period")
        If SelectedBusinessYear Is Nothing Then Throw New InvalidOperationException("Es wurde kein GJ ausgewählt!")
        If IsValidDate(curDate) = False Then Throw New ArgumentException($"Das Datum ""{curDate}"" liegt ausserhalb des Geschäftsjahres!", "curDate")

        Dim resDate As Date
        Dim bBegin As Integer = SelectedBusinessYear.Beginning.Month
        Dim bYear As Integer = SelectedBusinessYear.Beginning.Year
        Dim bEnd As Integer = SelectedBusinessYear.Ending.Month
        Dim tm As Integer
        Dim Y As Integer
        Dim addYear As Integer

        Select Case period
            Case 1
                ' Yearly returns the year's Beginning exactly as stored, not moved to the first of
                ' the month.
                resDate = SelectedBusinessYear.Beginning
            Case 2 'Haljährlich
                tm = SelectedBusinessYear.Beginning.Month
                ' Y is the start month of the second half; past December it wraps and addYear
                ' becomes 1. For a July to June year, Y = 13 - 12 = 1. March 2024 fails both
                ' first-half tests and maps to 1 January 2024; September 2023 passes the wrap test
                ' (9 >= 7) and maps to 1 July 2023.
                Y = tm + 6
                If Y > 12 Then
                    Y -= 12
                    addYear = 1
                End If
                ' bBegin > bEnd marks a year that crosses a calendar year end. For April 2023 to
                ' March 2024, Y = 10 and addYear = 0, so February 2024 reaches the else branch and
                ' maps to 1 October 2023, the start of the second half.
                If bBegin > bEnd Then
                    If (curDate.Month < Y AndAlso curDate.Month >= tm) OrElse (addYear = 1 AndAlso (curDate.Month < Y OrElse curDate.Month >= tm)) Then
                        resDate = New Date(bYear, tm, 1)
                    Else
                        If addYear = 0 Then
                            resDate = New Date(bYear, Y, 1)
                        Else
                            resDate = New Date(bYear + addYear, Y, 1)
                        End If
                    End If
                Else
                    ' A year inside one calendar year, such as January to December, splits at Y =
                    ' 7: May maps to 1 January and October to 1 July.
                    If curDate.Month < Y Then
                        resDate = New Date(bYear, bBegin, 1)
                    Else
                        resDate = New Date(bYear, Y, 1)
                    End If
                End If
            Case 3 'Vierteljährlich
                Dim p As Integer
                tm = SelectedBusinessYear.Beginning.Month
                ' p is the month's position in the business year, from 1 to 12, and addYear
                ' marks quarters that start in the following calendar year. Example: a year
                ' starting April 2023 gives p = 2 - 4 + 13 = 11 for February 2024, so that
                ' date maps to 1 January 2024.
                If curDate.Month >= tm Then
                    p = curDate.Month - tm + 1
                Else
                    p = curDate.Month - tm + 13
                End If
                ' addYear is 1 only when the quarter's start month passes December. For tm = 10
                ' and p = 5, 10 + 3 = 13 > 12, so the second quarter starts in January of the
                ' following year.
                addYear = If(tm + ((p - 1) \ 3) * 3 > 12, 1, 0)
                Select Case p
                    Case 1, 2, 3
                        resDate = New Date(bYear + addYear, tm, 1)
                    Case 4, 5, 6
                        tm += 3
                        If tm > 12 Then tm -= 12
                        resDate = New Date(bYear + addYear, tm, 1)
                    Case 7, 8, 9
                        tm += 6
                        If tm > 12 Then tm -= 12
                        resDate = New Date(bYear + addYear, tm, 1)
                    Case Else
                        tm += 9
                        If tm > 12 Then tm -= 12
                        resDate = New Date(bYear + addYear, tm, 1)
                End Select
            Case Else
                ' Monthly returns the first day of the given date's month.
                resDate = New Date(curDate.Year, curDate.Month, 1)
        End Select

        Return resDate
    End Function

    Public Function GetNextPeriodDate(period As Integer, periodDate As Date) As Date
        If period < 1 OrElse period > 4 Then Throw New ArgumentException("Ungültige Periode. Gültige Werte sind: 1 = jährlich, 2 = halbjährlich, 3 = vierteljährlich, 4 = monatlich", "period")
        If SelectedBusinessYear Is Nothing Then Throw New InvalidOperationException("Es wurde kein GJ ausgewählt!")
        If IsValidDate(periodDate) = False Then Throw New ArgumentException($"Das Datum ""{periodDate}"" liegt ausserhalb des Geschäftsjahres!", "periodDate")

        ' Steps forward from the given month by the period length and always returns the first of
        ' a month. Only the input is checked against the business year, so the result may fall
        ' after its end. For example, quarterly from 15 November 2023 gives 1 February 2024, and
        ' yearly keeps the month and adds one year.
        Dim _year As Integer = periodDate.Year
        Dim _month As Integer = periodDate.Month
        Dim _day As Integer = 1
        Select Case period
            Case 1
                _year += 1
            Case 2 'Haljährlich
                _month += 6
                If _month > 12 Then
                    _month -= 12
                    _year += 1
                End If
            Case 3
                _month += 3
                If _month > 12 Then
                    _month -= 12
                    _year += 1
                End If
            Case Else
                _month += 1
                If _month > 12 Then
                    _month -= 12
                    _year += 1
                End If
        End Select
        Return New Date(_year, _month, _day)
    End Function

    Public Function ExportAllFileStoreData(destinationDir As String) As String Implements IApplication.ExportAllFileStoreData
        ' Every client is exported under branch 1. The results are joined with semicolons, but the
        ' separator is added only once the collected text is non-blank, so empty results before
        ' the first message leave no leading separator.
        Dim errors As String = ""
        For Each clientItem In Me.Clients
            If Not String.IsNullOrWhiteSpace(errors) Then errors &= ";"
            errors &= ExportFileStoreData(1, clientItem.Id, destinationDir)
        Next
        Return errors
    End Function

    Public Function ExportFileStoreData(branchNr As Integer, clientNr As Integer, destinationDir As String) As String Implements IApplication.ExportFileStoreData
        Dim res As String = ""
        ' Branch, client and year are saved before the switch and restored in Finally, also when
        ' the export throws; the year is restored even though only branch and client change here.
        Dim branch As Integer = Me.BranchNumber
        Dim oldClient As Integer = Me.ClientNumber
        Dim busnessYear As Integer = Me.BusinessYearNr
        Try
            Me.BranchNumber = branchNr
            Me.ClientNumber = clientNr
            res = Me.FileStorage.ExportFileData(destinationDir)
        Catch ex As Exception
            Throw
        Finally
            Me.BranchNumber = branch
            Me.ClientNumber = oldClient
            Me.BusinessYearNr = busnessYear
        End Try
        Return res
    End Function

    Public Function ImportAllFileStoreData(sourceFolder As String) As Boolean Implements IApplication.ImportAllFileStoreData
        ' A blank path, a missing folder or a folder without files counts as success, and nothing
        ' is imported.
        If String.IsNullOrWhiteSpace(sourceFolder) Then Return True
        If IO.Directory.Exists(sourceFolder) = False Then Return True

        Dim dirInfo = New DirectoryInfo(sourceFolder)
        Dim files = dirInfo.GetFiles()
        If files.Length <= 0 Then Return True

        ' Sorting names ordinally makes the processing order independent of culture and of the
        ' order the file system returns.
        Array.Sort(files, Function(a, b) String.CompareOrdinal(a.Name, b.Name))

        Dim oldBranch As Integer = Me.BranchNumber
        Dim oldClient As Integer = Me.ClientNumber
        Dim oldYear As Integer = Me.BusinessYearNr
        Try
            For Each fi In files
                ' File names are read as branch_client_id with any extension: 1_5_42.pdf gives
                ' branch 1, client 5 and attachment 42, and parts after the third are ignored.
                ' Names with fewer than three parts are skipped. A non-numeric part makes the
                ' conversion throw, and a value below 1 throws, which ends the whole import after
                ' the Finally restore.
                Dim vals = IO.Path.GetFileNameWithoutExtension(fi.Name).Split({"_"c}, StringSplitOptions.RemoveEmptyEntries)
                If vals.Length <= 2 Then Continue For
                Dim branch As Integer = CType(vals(0), Integer)
                Dim fileClient As Integer = CType(vals(1), Integer)
                Dim id As Integer = CType(vals(2), Integer)
                If branch < 1 Then Throw New InvalidOperationException("Keine Branchen-Nr in Dateiname gefunden.")
                If fileClient < 1 Then Throw New InvalidOperationException("Keine Mandanten-Nr in Dateiname gefunden.")
                If id < 1 Then Throw New InvalidOperationException("Keine ID in Dateiname gefunden.")

                Me.BranchNumber = branch
                Me.ClientNumber = fileClient
                ' The attachment is looked up under the branch and client taken from the file name.
                ' Files whose id is not found there are skipped silently.
                Dim fs = Me.FileStorage.ItemById(id)
                If fs IsNot Nothing Then
                    fs.ImportFile(fi.FullName)
                End If
            Next
        Finally
            Me.BranchNumber = oldBranch
            Me.ClientNumber = oldClient
            Me.BusinessYearNr = oldYear
        End Try

        ' True is the only value returned; failures reach the caller as exceptions.
        Return True
    End Function

    Public Function ImportFileStoreData(oldKey As String, extractPath As String, newMan As Integer, newGes As Integer, id As Integer) As Boolean Implements IApplication.ImportFileStoreData
        ' oldKey is required, while a blank or missing extractPath counts as success with nothing
        ' done.
        If String.IsNullOrWhiteSpace(oldKey) Then Throw New ArgumentNullException(NameOf(oldKey))
        If String.IsNullOrWhiteSpace(extractPath) Then Return True
        If IO.Directory.Exists(extractPath) = False Then Return True

        Dim out As Boolean = False
        Dim branch As Integer = Me.BranchNumber
        Dim oldClient As Integer = Me.ClientNumber
        Dim busnessYear As Integer = Me.BusinessYearNr
        Try
            ' Branch 1, the new client and the new year are set before FileStorage.Requery, so the
            ' collection is reloaded for the target context before the attachment is looked up.
            Me.BranchNumber = 1
            Me.ClientNumber = newMan
            Me.BusinessYearNr = newGes
            Me.FileStorage.Requery()
            Dim fs As FileAttachment = Me.FileStorage.ItemById(id)
            ' The early Return False statements still pass through Finally, so the previous
            ' context is restored on every path.
            If fs Is Nothing Then Return False

            out = fs.UpdateFileFromZip(oldKey, extractPath)
            If out = False Then Return False

            ' Saved only after UpdateFileFromZip reports success.
            Me.FileStorage.Save(False)
        Catch ex As Exception
            out = False
            Throw
        Finally
            Me.BranchNumber = branch
            Me.ClientNumber = oldClient
            Me.BusinessYearNr = busnessYear
        End Try

        Return out
    End Function

    Public Sub DeleteOldMirusSettings()
        Try
            ' In SQL LIKE the underscore matches any single character. The patterns therefore
            ' select keys of 'fibu' plus at least one more character, and keys of '0', any
            ' character, '0', any character, 'fibu' and at least one more character.
            Dim sql As String = "DELETE FROM [def_eist] WHERE ([deist_key] LIKE 'fibu_%' OR [deist_key] LIKE '0_0_fibu_%')"
            AnlDataSet.GetInstance.ExecuteNonQuery(sql)

            ' The cached AnlProperties collection is re-queried with True after the delete, and
            ' any failure is rethrown as InvalidOperationException with the original as inner
            ' exception.
            AnlProperties.Requery(True)
        Catch ex As Exception
            Throw New InvalidOperationException("DeleteOldMirusSettings - Error: " & ex.Message, ex)
        End Try
    End Sub

    Public Sub CreateZip(sourceFiles() As String, zipFile As String, sourceRootFolder As String) Implements IApplication.CreateZip
        ' The root folder is set on ZipHelper before ZipFiles runs with normal compression, and it
        ' stays set for later ZipHelper calls.
        ZipHelper.RootSourceDir = sourceRootFolder
        ZipHelper.ZipFiles(zipFile, sourceFiles, CompressionOption.Normal)
    End Sub

    Public Function ExtractZip(zipFile As String, destinationDir As String) As Integer Implements IApplication.ExtractZip
        ' An existing destination folder is deleted with all its contents before unzipping; the
        ' count returned is whatever ZipHelper.Unzip reports.
        If Directory.Exists(destinationDir) Then Directory.Delete(destinationDir, True)
        Return ZipHelper.Unzip(zipFile, destinationDir)
    End Function

    Private Shared Function GetDateAfterLastMonth(dte As Date) As Date
        ' Adds one month and moves to the first day of it; DateAdd clamps the day, so 31 January
        ' becomes 28 or 29 February and then 1 February.
        Dim newDate = DateAdd(DateInterval.Month, 1, dte)
        Return DateSerial(Year(newDate), Month(newDate), 1)
    End Function

    Private Sub IApplication_Dispose() Implements IApplication.Dispose
        ' The interface's Dispose forwards to the inherited Dispose, so COM callers and class
        ' callers take the same path.
        Dispose()
    End Sub

    Private Function GetTreeSort() As TreeSortValue
        If SelectedClient Is Nothing OrElse SelectedBusinessYear Is Nothing Then Return TreeSortValue.Manually
        ' The setting is stored per client and year under the key clientId_yearId_GruppenTVSort,
        ' for example 3_12_GruppenTVSort. Only the three exact strings below select a sort order.
        ' An empty, unknown or missing value, or a missing client or year, gives Manually.
        Dim treeSortProp = AnlProperties.Where(Function(itm) String.Equals(itm.SKey, $"{SelectedClient.Id}_{SelectedBusinessYear.Id}_GruppenTVSort")).FirstOrDefault()
        If treeSortProp Is Nothing OrElse treeSortProp.Value Is Nothing Then Return TreeSortValue.Manually
        Select Case treeSortProp.Value.ToString()
            Case "Sorted"
                Return TreeSortValue.Alphabetical
            Case "Sorted nach Anlagenstatus"
                Return TreeSortValue.AssetStatus
            Case "Sorted-Inventar"
                Return TreeSortValue.InventoryNr
            Case ""
                Return TreeSortValue.Manually
            Case Else
                Return TreeSortValue.Manually
        End Select
    End Function

    Public Sub UpdateTreeSort()
        ' Re-queries only when the save reports success, then resets the selected client's nodes
        ' and sets RefreshTree, whose setter always raises a change.
        If AnlProperties.Save(False) Then AnlProperties.Requery()
        SelectedClient?.ResetNodes()
        RefreshTree = True
    End Sub

    Public Function GetLanguageCode() As String
        ' Reads Sprache for the current user. A missing key or value yields Nothing, which
        ' ContactTypesCollection replaces with "D".
        Return Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\IXTELIX\ANLAGE\Projekt", "Sprache", Nothing)
    End Function

    Public Sub ResetContactTypesCollection()
        ' Removes the cached view, so the next ContactTypesCollection read rebuilds it with the
        ' current language code.
        RemoveCollection("ContactTypesCollection", True)
    End Sub

    Public Function CloseAnySQLApplication() As Boolean Implements IApplication.CloseAnySQLApplication

        ' Both connection helpers act on the connections of the current profile name.
        Return AnyHelper.CloseSQLAny(ProfileName)

    End Function

    Public Function DisconnectAllConnections(Optional CheckRemainingOpenConn As Boolean = False) As Boolean Implements IApplication.DisconnectAllConnections

        Return AnyHelper.DisconnectAllSQLConn(ProfileName, CheckRemainingOpenConn)

    End Function

#End Region

#Region "Common Interface"

    Public ReadOnly Property RegistryKey As String Implements Common.UI.ICommonManager.RegistryKey
        Get
            ' Relative registry path for the shared UI code. Ignoring case, which the Windows
            ' registry does, it matches the path below HKEY_CURRENT_USER that GetLanguageCode
            ' reads.
            Return "Software\IXTELIX\ANLAGE\Projekt"
        End Get
    End Property

    Public ReadOnly Property ClientsSrc As IEnumerable(Of Common.UI.IClient) Implements Common.UI.ICommonManager.ClientsSrc
        Get
            Return Clients
        End Get
    End Property

    Public ReadOnly Property BookingGroupCollection As IEnumerable(Of BookingGroup)
        Get
            Return BookingGroups
        End Get
    End Property

    Public ReadOnly Property BookingGroupProfileCollection As IEnumerable(Of BookingGroupProfile)
        Get
            Return BookingGroupProfiles
        End Get
    End Property

    Public ReadOnly Property BusinessYearsSrc As IEnumerable(Of Common.UI.IBusinessYear) Implements Common.UI.ICommonManager.BusinessYearsSrc
        Get
            ' Returns Nothing when no client is selected, so UI callers must allow an empty
            ' source.
            If SelectedClient Is Nothing Then Return Nothing
            Return SelectedClient.BusinessYears
        End Get
    End Property

    Public ReadOnly Property CurrentClient As Common.UI.IClient Implements Common.UI.ICommonManager.CurrentClient
        Get
            Return SelectedClient
        End Get
    End Property

    Public ReadOnly Property CurrentBusinessYear As Common.UI.IBusinessYear Implements Common.UI.ICommonManager.CurrentBusinessYear
        Get
            Return SelectedBusinessYear
        End Get
    End Property

    Public Sub SetClient(nbr As Integer) Implements Common.UI.ICommonManager.SetClient
        ' Sets only the number; the selected client itself is looked up again on the next
        ' SelectedClient read.
        ClientNumber = nbr
    End Sub

    Public Sub SetBusinessYear(nbr As Integer) Implements Common.UI.ICommonManager.SetBusinessYear
        BusinessYearNr = nbr
    End Sub

    Public Function AddNewClient() As Common.UI.IClient Implements Common.UI.ICommonManager.AddNewClient
        Return Clients.AddNew()
    End Function

    Public Function AddNewBusinessYear() As Common.UI.IBusinessYear Implements Common.UI.ICommonManager.AddNewBusinessYear
        ' Without a selected client no year can be added, and Nothing is returned instead of an
        ' error.
        If SelectedClient Is Nothing Then Return Nothing
        Return SelectedClient.BusinessYears.AddNew()
    End Function

    Public Function SaveClients() As Boolean Implements Common.UI.ICommonManager.SaveClients
        Return Clients.Save(False)
    End Function

    Public Function SaveBusinessYears() As Boolean Implements Common.UI.ICommonManager.SaveBusinessYears
        If SelectedClient Is Nothing Then Return False
        Return SelectedClient.BusinessYears.Save(False)
    End Function

    Public Sub RefreshClients() Implements Common.UI.ICommonManager.RefreshClients
        ' Refresh runs first, and only when the collection is then empty is a full Requery done;
        ' ClientsSrc is raised in both cases.
        Clients.Refresh()
        If Clients.Count = 0 Then Clients.Requery()
        OnPropertyChanged("ClientsSrc")
    End Sub

    Public Sub RefreshBusinessYears() Implements Common.UI.ICommonManager.RefreshBusinessYears
        ' Without a selected client nothing is refreshed and no notification is raised.
        If SelectedClient Is Nothing Then Return
        SelectedClient.BusinessYears.Refresh()
        OnPropertyChanged("BusinessYearsSrc")
    End Sub

    Public Function DeleteRefData(partialColName As String, colValue As Object) As Boolean
        Return DS.DeleteRefData(partialColName, colValue)
    End Function

    Public Function CreateBookingGroupTable() As Boolean
        Return AppExtensions.CreateBookingGroupProfile(Me)
    End Function

    Public Function CreateNewBussinesYearTable() As Boolean
        Return AppExtensions.CreateNewBussinesYear(Me)
    End Function

#End Region

#Region "FibuManager"

    Public ReadOnly Property FibuConnectionsSrc As IEnumerable(Of Common.UI.IFibuConnection) Implements Common.UI.IFibuManager.FibuConnectionsSrc
        Get
            ' Returns Nothing when no year is selected; otherwise the selected year's own
            ' connections.
            If SelectedBusinessYear Is Nothing Then Return Nothing
            Return SelectedBusinessYear.FibuConnections
        End Get
    End Property

    Public Function AddNewFibuConnection() As Common.UI.IFibuConnection Implements Common.UI.IFibuManager.AddNewFibuConnection
        Return Nothing
    End Function

    Public Function SaveFibuConnections() As Boolean Implements Common.UI.IFibuManager.SaveFibuConnections
        Return False
    End Function

    Public Function RemoveFibuConnection(itm As Common.UI.IFibuConnection) As Boolean Implements Common.UI.IFibuManager.RemoveFibuConnection
        Return False
    End Function

    Public Sub RefreshFibuConnections() Implements Common.UI.IFibuManager.RefreshFibuConnections
        ' The null-conditional only covers a missing year; the year's FibuConnections collection
        ' is then refreshed directly.
        SelectedBusinessYear?.FibuConnections.Refresh()
    End Sub

    Private Function IFibuManager_GetFibuType() As Integer Implements Common.UI.IFibuManager.GetFibuType

        Return GetFibuType()

    End Function


#End Region

    ''' <summary>
    ''' Dependent updates run before the base notification. A profile change rebuilds
    ''' ConnectionInfo, points the dataset at its provider and connection string, drops the check
    ''' manager so it is rebuilt for the new database, and passes the name to the security object.
    ''' </summary>
    Protected Overrides Sub OnPropertyChanged(propertyName As String)
        Select Case propertyName
            Case "ProfileName"
                'Update the ConnectionInfo object that is accessed through the ConnectionInfo getter
                _connectionInfo = New ConnectionInfo With {
                    .ProfileName = Me.ProfileName
                }
                DS.SetConnection(ConnectionInfo.ProviderName, ConnectionInfo.ConnectionString)
                _licCheckManager = Nothing
                If _security IsNot Nothing Then
                    _security.ProfileName = Me.ProfileName
                End If
            ' A client change raises ClientsSrc, clears the cached year, and raises
            ' SelectedClient, which in turn raises CurrentClient and BusinessYearsSrc. It also
            ' drops the contact types view filtered by language.
            Case "ClientNumber"
                OnPropertyChanged("ClientsSrc")
                _selBusinessYear = Nothing
                OnPropertyChanged("SelectedClient")
                ResetContactTypesCollection()
            ' A year change clears the cached year and raises SelectedBusinessYear, which cascades
            ' to CurrentBusinessYear, and then raises HasFibuConnections.
            Case "BusinessYearNr"
                _selBusinessYear = Nothing
                OnPropertyChanged("SelectedBusinessYear")
                OnPropertyChanged("HasFibuConnections")
            Case "SelectedClient"
                OnPropertyChanged("CurrentClient")
                OnPropertyChanged("BusinessYearsSrc")
            Case "SelectedBusinessYear"
                OnPropertyChanged("CurrentBusinessYear")
        End Select
        ' The base notification runs last for every name, so listeners see the dependent
        ' properties reported before the property that triggered them.
        MyBase.OnPropertyChanged(propertyName)
    End Sub

End Class
