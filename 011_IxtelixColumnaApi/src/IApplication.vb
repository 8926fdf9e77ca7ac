' Declares the COM-visible entry point of the API: session state (profile, user, branch, client
' and business-year numbers), license and module queries, sign-in bookkeeping, file-store export
' and import with zip helpers, connection shutdown, and a pair of accessors for each entity
' collection. Each collection has a parameterless property and an Nld variant that takes a Boolean
' noLoadData, so the caller picks the form on every call. The Guid attribute fixes the COM
' interface identity. Changing it, or reordering members, breaks COM clients that were compiled
' early-bound against this layout.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<Guid("2676986A-3BA7-493B-8C93-4E508B57B18A")>
<ComVisible(True)>
<Description("Lädt die Daten aus der Danbank und ermöglicht den Zugriff auf die Entitätsklassen.")>
Public Interface IApplication

    <Description("Gibt das aktuelle Profil zurück oder setzt dieses.")>
    Property ProfileName As String

    ReadOnly Property ConnectionString As String

    <Description("Gibt den aktuell ausgewählten Mandant zurück.")>
    ReadOnly Property SelectedClient As Client

    <Description("Gibt das aktuell ausgewählte Geschäftsjahr zurück.")>
    ReadOnly Property SelectedBusinessYear As BusinessYear

    ReadOnly Property LicensedCustomerName As String

    ReadOnly Property IsViewOnly As Boolean

    Sub SetDisplayLanguage(langCode As String)

    Sub RegisterSignIn(appLogin As String)
    Sub RegisterSignOff(appLogin As String)
    ''' <summary>
    ''' Unlike RegisterSignOff, this also receives lastProfileName, so the caller has to read
    ''' ProfileName before changing it in order to have a value to pass here.
    ''' </summary>
    Sub RegisterSignOffWithProfileNameChanged(appLogin As String, lastProfileName As String)

    Function GetActivatedModuleCode() As String

    Function ReadLicense() As Integer
    Function GetValidModuleQuantity(code As Integer) As Integer

    Function GetCountOfMonths(startDate As DateTime, endDate As DateTime) As Integer
    Function GetCountOfQuarters(startDate As DateTime, endDate As DateTime) As Integer
    Function GetCountOfSemesters(startDate As DateTime, endDate As DateTime) As Integer

    Function ExportAllFileStoreData(destinationDir As String) As String
    Function ExportFileStoreData(branchNr As Integer, clientNr As Integer, destinationDir As String) As String
    Function ImportAllFileStoreData(extractPath As String) As Boolean
    ''' <summary>
    ''' Unlike ImportAllFileStoreData, which takes only the extract path, this takes oldKey together
    ''' with newMan, newGes and id.
    ''' </summary>
    Function ImportFileStoreData(oldKey As String, extractPath As String, newMan As Integer, newGes As Integer, id As Integer) As Boolean
    Sub CreateZip(sourceFiles() As String, zipFile As String, destinationDir As String)
    Function ExtractZip(zipFile As String, destinationDir As String) As Integer

    ''' <summary>
    ''' Declared as an ordinary method because the interface does not inherit IDisposable. A Using
    ''' block on an IApplication-typed variable therefore will not compile, and callers must call
    ''' Dispose explicitly.
    ''' </summary>
    Sub Dispose()
    Function CloseAnySQLApplication() As Boolean
    ''' <summary>
    ''' VB compiles an Optional default into each call site. Callers that omit the argument pass
    ''' False, and changing the default only affects callers once they are recompiled.
    ''' </summary>
    Function DisconnectAllConnections(Optional CheckRemainingOpenConn As Boolean = False) As Boolean

    ''' <summary>
    ''' CurrentUser, BranchNumber, ClientNumber and BusinessYearNr are read-write, while
    ''' SelectedClient and SelectedBusinessYear are read-only. Any link between the numbers and the
    ''' selected objects is left to the implementation.
    ''' </summary>
    Property CurrentUser() As String
    Property BranchNumber() As Integer
    Property ClientNumber() As Integer
    Property BusinessYearNr() As Integer

    ReadOnly Property AccountRanges() As IAccountRanges
    ''' <summary>
    ''' This is the only Default member, and a VB default property must take a parameter. As a
    ''' result app(True) means app.AccountRangesNld(True), while the other Nld accessors have to be
    ''' called by name.
    ''' </summary>
    Default ReadOnly Property AccountRangesNld(noLoadData As Boolean) As IAccountRanges
    ReadOnly Property Accounts() As IAccounts
    ReadOnly Property AccountsNld(noLoadData As Boolean) As IAccounts
    ReadOnly Property Assets() As IAssets
    ReadOnly Property AssetsNld(noLoadData As Boolean) As IAssets
    ''' <summary>
    ''' BookingGroupProfiles, BookingGroups, ContactTypes and AnlProperties are typed as classes
    ''' rather than interfaces, so implementers and COM clients depend on those classes directly.
    ''' </summary>
    ReadOnly Property BookingGroupProfiles() As BookingGroupProfiles
    ReadOnly Property BookingGroupProfilesNld(noLoadData As Boolean) As BookingGroupProfiles
    ReadOnly Property BookingGroups() As BookingGroups
    ReadOnly Property BookingGroupsNld(noLoadData As Boolean) As BookingGroups
    ReadOnly Property Bookings() As IBookings
    ReadOnly Property BookingsNld(noLoadData As Boolean) As IBookings
    ReadOnly Property BusinessYears() As IBusinessYears
    ReadOnly Property BusinessYearsNld(noLoadData As Boolean) As IBusinessYears
    ReadOnly Property Clients() As IClients
    ReadOnly Property ClientsNld(noLoadData As Boolean) As IClients
    ReadOnly Property ContactTypes() As ContactTypes
    ReadOnly Property ContactTypesNld(noLoadData As Boolean) As ContactTypes
    ReadOnly Property CrediCaptureAccounts() As ICrediCaptureAccounts
    ReadOnly Property CrediCaptureAccountsNld(noLoadData As Boolean) As ICrediCaptureAccounts
    ReadOnly Property CustomFields() As ICustomFields
    ReadOnly Property CustomFieldsNld(noLoadData As Boolean) As ICustomFields
    ReadOnly Property CustomFieldValues() As ICustomFieldValues
    ReadOnly Property CustomFieldValuesNld(noLoadData As Boolean) As ICustomFieldValues
    ReadOnly Property DepreciationMethods() As IDepreciationMethods
    ReadOnly Property DepreciationMethodsNld(noLoadData As Boolean) As IDepreciationMethods
    ReadOnly Property DepreciationPlans() As IDepreciationPlans
    ReadOnly Property DepreciationPlansNld(noLoadData As Boolean) As IDepreciationPlans
    ReadOnly Property FibuConnections() As IFibuConnections
    ReadOnly Property FibuConnectionsNld(noLoadData As Boolean) As IFibuConnections
    ReadOnly Property FileStorage() As IFileStorage
    ReadOnly Property FileStorageNld(noLoadData As Boolean) As IFileStorage
    ReadOnly Property Frequencies() As IFrequencies
    ReadOnly Property FrequenciesNld(noLoadData As Boolean) As IFrequencies
    ReadOnly Property Groups() As IGroups
    ReadOnly Property GroupsNld(noLoadData As Boolean) As IGroups
    ReadOnly Property Locations() As ILocations
    ReadOnly Property LocationsNld(noLoadData As Boolean) As ILocations
    ReadOnly Property ManualMethodValues() As IManualMethodValues
    ReadOnly Property ManualMethodValuesNld(noLoadData As Boolean) As IManualMethodValues
    ReadOnly Property OpenInvoices() As IOpenInvoices
    ReadOnly Property OpenInvoicesNld(noLoadData As Boolean) As IOpenInvoices
    ReadOnly Property OrganizationalUnits() As IOrganizationalUnits
    ReadOnly Property OrganizationalUnitsNld(noLoadData As Boolean) As IOrganizationalUnits
    ReadOnly Property PoolAccounts() As IPoolAccounts
    ReadOnly Property PoolAccountsNld(noLoadData As Boolean) As IPoolAccounts
    ReadOnly Property AnlProperties() As AnlProperties
    ReadOnly Property AnlPropertiesNld(noLoadData As Boolean) As AnlProperties


End Interface
