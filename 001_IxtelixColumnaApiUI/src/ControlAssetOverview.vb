''' <summary>
''' The main data of one asset, bound for editing: name, numbers, purchase and values.
''' </summary>
Public Class ControlAssetOverview

    Public Property Asset As Asset
        Get
            Return TryCast(AssetBindingSource.DataSource, Asset)
        End Get
        Set(value As Asset)
            If value Is Nothing Then
                AssetBindingSource.DataSource = GetType(Asset)
            Else
                AssetBindingSource.DataSource = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Runs before the field's binding validates it: only a field the user has typed into is
    ''' written back, so an empty database field stays empty.
    ''' </summary>
    Private Sub Field_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating, txtInventoryNumber.Validating, txtSerialNumber.Validating, txtPolicyNumber.Validating, txtPurchaseDate.Validating, txtPurchasePrice.Validating, txtMarketValue.Validating, txtInsuranceValue.Validating, txtUserDefined.Validating
        Dim box = DirectCast(sender, TextBox)
        box.DataBindings(0).DataSourceUpdateMode = If(box.Modified, DataSourceUpdateMode.OnValidation, DataSourceUpdateMode.Never)
    End Sub

End Class
