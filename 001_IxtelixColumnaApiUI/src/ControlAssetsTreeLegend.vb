''' <summary>
''' The legend of the asset tree: the colour an asset is shown in by the status its icon index
''' stands for, and groups in bold.
''' </summary>
Public Class ControlAssetsTreeLegend

    Public Sub New()
        InitializeComponent()
        lblNone.ForeColor = StatusColor(AssetStatus.None)
        lblDepreciation.ForeColor = StatusColor(AssetStatus.DepreciationNotificationPlan)
        lblNotification.ForeColor = StatusColor(AssetStatus.NotificationPlan)
        lblDiscarded.ForeColor = StatusColor(AssetStatus.DiscardedAsset)
    End Sub

    Friend Shared Function StatusColor(status As AssetStatus) As Color
        Select Case status
            Case AssetStatus.DepreciationNotificationPlan
                Return Color.Green
            Case AssetStatus.NotificationPlan
                Return Color.Blue
            Case AssetStatus.DiscardedAsset
                Return Color.Red
        End Select
        Return SystemColors.WindowText
    End Function

End Class
