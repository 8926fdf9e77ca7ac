Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class AssetTreeControl

    Private ReadOnly Property AssetTreeViewModel As AssetTreeViewModel
        Get
            Return TryCast(DataContext, AssetTreeViewModel)
        End Get
    End Property

    ''' <summary>
    ''' The tree's selection becomes the view model's SelNode, unless the host has set CancelSelNode.
    ''' </summary>
    Private Sub Tree_SelectedItemChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Object))
        If AssetTreeViewModel Is Nothing OrElse AssetTreeViewModel.CancelSelNode Then Return
        AssetTreeViewModel.SelNode = TryCast(e.NewValue, ITreeNode)
    End Sub

    ''' <summary>
    ''' Opens the selected node's details; a node window opens beside the tree window.
    ''' </summary>
    Private Sub Tree_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs)
        If AssetTreeViewModel Is Nothing Then Return
        Dim win = Window.GetWindow(Me)
        If win IsNot Nothing Then AssetTreeViewModel.SetNodeDetailsWinPosition(win.Top, win.Left + win.ActualWidth)
        AssetTreeViewModel.OpenAssetDetails()
        e.Handled = True
    End Sub

End Class
