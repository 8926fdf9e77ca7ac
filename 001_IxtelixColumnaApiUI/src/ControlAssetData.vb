''' <summary>
''' One asset on four tabs: its overview, its inventory fields (the custom fields of its group and
''' sub group with the asset's values), its description and its bookings overview.
''' </summary>
Public Class ControlAssetData

    Private _app As Application

    Public Property App As Application
        Get
            Return _app
        End Get
        Set(value As Application)
            _app = value
            ControlAssetInventar1.App = value
            ControlBookingsOverview1.App = value
        End Set
    End Property

    ''' <summary>
    ''' Set App first. The bookings overview starts on the Fibu depreciation bookings.
    ''' </summary>
    Public Property Asset As Asset
        Get
            Return ControlAssetOverview1.Asset
        End Get
        Set(value As Asset)
            ControlAssetOverview1.Asset = value
            ControlAssetDescription1.Asset = value
            ControlAssetInventar1.AssetKey = value.Key
            ' A binding list, since a grid bound to a plain list is read-only on Mono.
            ControlAssetInventar1.DataGridView4.DataSource = New System.ComponentModel.BindingList(Of InventarItem)((From f In _app.CustomFields
                                                              Where f.ParentKey = value.GroupKey OrElse f.ParentKey = value.SubGroupKey
                                                              Order By f.OrderIndex
                                                              Select New InventarItem(f, _app.CustomFieldValues.ItemByUk(value.Id, f.Id)) With {.App = _app, .AssetId = value.Id}).ToList())
            ControlBookingsOverview1.Asset = value
            ControlBookingsOverview1.ComboBox5.SelectedIndex = 0
        End Set
    End Property

End Class
