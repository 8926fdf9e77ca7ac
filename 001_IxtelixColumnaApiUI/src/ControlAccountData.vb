Imports System.ComponentModel

''' <summary>
''' The fields of one account or pool account: number, name, additional text, accounting type,
''' type and subtype. The fields write into the bound account as they change.
''' </summary>
Public Class ControlAccountData

    Public Sub New()
        InitializeComponent()
        BindEnum(cboAccountingType, GetType(AccountingType), AccountBindingSource, "AccountingType")
        BindEnum(cboType, GetType(AccountTypes), AccountBindingSource, "Type")
        BindEnum(cboSubType, GetType(AccountSubTypes), AccountBindingSource, "SubType")
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Account As IBaseAccount
        Get
            Return TryCast(AccountBindingSource.DataSource, IBaseAccount)
        End Get
        Set(value As IBaseAccount)
            ' Without an account the type keeps the bindings resolved, as in the other controls.
            AccountBindingSource.DataSource = If(value, CObj(GetType(IBaseAccount)))
        End Set
    End Property

    ''' <summary>
    ''' The account a copy was made from (Nothing when editing or creating); shown above the fields.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SourceAccount As IBaseAccount
        Get
            Return _sourceAccount
        End Get
        Set(value As IBaseAccount)
            _sourceAccount = value
            lblSource.Text = If(value Is Nothing, "", String.Format("{0} {1} {2}", lblSource.Tag, value.Id, value.Name))
        End Set
    End Property
    Private _sourceAccount As IBaseAccount

End Class
