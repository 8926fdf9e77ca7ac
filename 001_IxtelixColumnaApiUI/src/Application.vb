' Exposes the application's data managers through read-only properties, one per manager interface,
' each returning its private backing field unchanged, so a caller gets Nothing until that field
' has been assigned. The account and manual depreciation manager calls take an Application
' argument, so code that reads a manager here passes this same object back into its calls. The
' window manager is the one manager held only as a private field.
Option Explicit On
Option Strict On
Option Infer On

Partial Class Application

    Public ReadOnly Property OrgUnitDataManager() As IOrgUnitDataManager
        Get
            Return m_OrgUnitDataManager
        End Get
    End Property
    Private m_OrgUnitDataManager As IOrgUnitDataManager


    Public ReadOnly Property LocationDataManager() As ILocationDataManager
        Get
            Return m_LocationDataManager
        End Get
    End Property
    Private m_LocationDataManager As ILocationDataManager


    Public ReadOnly Property LocationsOrgUnitsDataManager() As ILocationsOrgUnitsDataManager
        Get
            Return m_LocationsOrgUnitsDataManager
        End Get
    End Property
    Private m_LocationsOrgUnitsDataManager As ILocationsOrgUnitsDataManager

    Public ReadOnly Property AccountDataManager() As IAccountDataManager
        Get
            Return m_AccountDataManager
        End Get
    End Property
    Private m_AccountDataManager As IAccountDataManager

    Public ReadOnly Property ContactPersonDataManager() As IContactPersonDataManager
        Get
            Return m_ContactPersonDataManager
        End Get
    End Property
    Private m_ContactPersonDataManager As IContactPersonDataManager

    Public ReadOnly Property ContactDataManager() As IContactDataManager
        Get
            Return m_ContactDataManager
        End Get
    End Property
    Private m_ContactDataManager As IContactDataManager

    Public ReadOnly Property BookingDataManager() As IBookingDataManager
        Get
            Return m_BookingDataManager
        End Get
    End Property
    Private m_BookingDataManager As IBookingDataManager


    ''' <summary>
    ''' Unlike the data managers, this field has no public property; the window manager contract
    ''' reaches the application through its own App property instead.
    ''' </summary>
    Private m_WindowManager As IWindowManager

    Public ReadOnly Property TextConstantDataManager() As ITextConstantDataManager
        Get
            Return m_TextConstantDataManager
        End Get
    End Property
    Private m_TextConstantDataManager As ITextConstantDataManager

    Public ReadOnly Property AmountEditingDataManager() As IAmountEditingDataManager
        Get
            Return m_AmountEditingDataManager
        End Get
    End Property
    Private m_AmountEditingDataManager As IAmountEditingDataManager

    Public ReadOnly Property ManualDepreciationManager() As IManualDepreciationManager
        Get
            Return m_ManualDepreciationManager
        End Get
    End Property
    Private m_ManualDepreciationManager As IManualDepreciationManager

End Class
