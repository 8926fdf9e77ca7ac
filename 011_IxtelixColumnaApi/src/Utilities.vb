''' <summary>
''' GetValidId returns an empty string for null or whitespace input and otherwise turns underscores
''' into hyphens, so 12_564 becomes 12-564. ConvertAssetStatus maps fixed integer codes to
''' AssetStatus values, and any code it does not list gives None.
''' </summary>
Public Module Utilities
    Public Function GetValidId(ByVal id As String) As String
        If String.IsNullOrWhiteSpace(id) Then
            Return ""
        Else
            Return id.Replace("_"c, "-"c)
        End If
    End Function

    Public Function ConvertAssetStatus(ByVal value As Integer) As AssetStatus
        Select Case value
            Case 3, 5, 11, 13, 15
                Return AssetStatus.None
            Case 7, 9
                Return AssetStatus.DepreciationNotificationPlan
            Case 21, 23
                Return AssetStatus.NotificationPlan
            Case 25, 27
                Return AssetStatus.DiscardedAsset
            Case Else
                Return AssetStatus.None
        End Select
    End Function

End Module
