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

End Class
