''' <summary>
''' What a group holds: its parent and sub groups, the assets in it or in a sub group of it with
''' their purchase price total, and its inventory fields (custom fields).
''' </summary>
Public Class ControlGroupDetails

    Private _group As Group

    Public Property App As Application

    ''' <summary>
    ''' Set App first.
    ''' </summary>
    Public Property Group As Group
        Get
            Return _group
        End Get
        Set(value As Group)
            _group = value
            lblName.Text = value.Name
            lblParent.Text = If(value.IsSubGroup, App.Groups.FindByKey(value.ParentGroupKey)?.Name, "")
            lblSubGroups.Text = String.Join(", ", value.SubGroups.Select(Function(g) g.Name))
            Dim assets = (From a In App.Assets Where a.GroupKey = value.Key OrElse a.SubGroupKey = value.Key Order By a.InventoryNumber).ToList()
            dgvAssets.DataSource = assets
            lblTotal.Text = assets.Sum(Function(a) a.PurchasePrice).ToString("#,##0.00")
            lstFields.DataSource = (From f In App.CustomFields Where f.ParentKey = value.Key Order By f.OrderIndex Select f.Name).ToList()
        End Set
    End Property

End Class
