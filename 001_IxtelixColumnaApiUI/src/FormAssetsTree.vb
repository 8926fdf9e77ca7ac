Public Class FormAssetsTree
    Sub New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = Utility.GetWindowIcon()
    End Sub
 
    ''' <summary>
    ''' Closes any open asset or group-details window along with the tree. Either may be Nothing.
    ''' </summary>
    Private Sub FormAssetsTree_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Me.ControlAssetsTree1.FormAssetData IsNot Nothing Then
            Me.ControlAssetsTree1.FormAssetData.Close()
        End If
        If Me.ControlAssetsTree1.FormGroupDetails IsNot Nothing Then
            Me.ControlAssetsTree1.FormGroupDetails.Close()
        End If
    End Sub
End Class
