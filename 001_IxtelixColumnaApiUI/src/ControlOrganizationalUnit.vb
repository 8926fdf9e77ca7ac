' Binds its controls to a single organizational unit through a binding source, and fills a combo
' box with cost-center and profit-center accounts from the application's account pool.
Imports Ixtelix.Dal
Public Class ControlOrganizationalUnit

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        Me.InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private _app As Columna.Api.Application
    Public Property App As Application
        Get
            Return _app
        End Get
        Set(value As Application)
            _app = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid and from designer serialization, so the unit is assigned only
    ''' at run time.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property CurrentOrganizationalUnit() As OrganizationalUnit
        Get
            Return TryCast(OrganizationalUnitBindingSource.DataSource, OrganizationalUnit)
        End Get
        Set(ByVal value As OrganizationalUnit)
            If value Is Nothing Then
                ' Binding to the type instead of Nothing keeps the bound schema, and the getter
                ' then returns Nothing because TryCast of a Type fails.
                OrganizationalUnitBindingSource.DataSource = GetType(OrganizationalUnit)
            Else
                OrganizationalUnitBindingSource.DataSource = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' App must be set before this is called, or reading PoolAccounts throws a
    ''' NullReferenceException.
    ''' </summary>
    Public Sub LoadComboboxData()
        ComboBox1.DataSource = App.PoolAccounts.FilterByAccountTypes(AccountTypes.CostCenter Or AccountTypes.ProfitCenter)
        ComboBox1.DisplayMember = "CboDisplayMember"
        ComboBox1.ValueMember = "Id"
    End Sub

End Class
