Imports System.Windows.Controls

Partial Public Class AssetTreeControl

    Private _tree As TreeView
    Private _dragStart As System.Windows.Point?
    Private _dragAdorner As DragAdorner

    Private ReadOnly Property AssetTreeViewModel As AssetTreeViewModel
        Get
            Return TryCast(DataContext, AssetTreeViewModel)
        End Get
    End Property

    ''' <summary>
    ''' The tree's selection becomes the view model's SelNode, unless the host has set CancelSelNode.
    ''' </summary>
    Private Sub Tree_SelectedItemChanged(sender As Object, e As System.Windows.RoutedPropertyChangedEventArgs(Of Object))
        If AssetTreeViewModel Is Nothing OrElse AssetTreeViewModel.CancelSelNode Then Return
        AssetTreeViewModel.SelNode = TryCast(e.NewValue, ITreeNode)
    End Sub

    ''' <summary>
    ''' Opens the selected node's details; a node window opens beside the tree window.
    ''' </summary>
    Private Sub Tree_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        If AssetTreeViewModel Is Nothing Then Return
        Dim win = System.Windows.Window.GetWindow(Me)
        If win IsNot Nothing Then AssetTreeViewModel.SetNodeDetailsWinPosition(win.Top, win.Left + win.ActualWidth)
        AssetTreeViewModel.OpenAssetDetails()
        e.Handled = True
    End Sub

    Private Sub Tree_Loaded(sender As Object, e As System.Windows.RoutedEventArgs)
        _tree = CType(sender, TreeView)
    End Sub

    Private Sub AssetTreeControl_DataContextChanged(sender As Object, e As System.Windows.DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
        If TypeOf e.OldValue Is AssetTreeViewModel Then RemoveHandler CType(e.OldValue, AssetTreeViewModel).PropertyChanged, AddressOf ViewModel_PropertyChanged
        If TypeOf e.NewValue Is AssetTreeViewModel Then AddHandler CType(e.NewValue, AssetTreeViewModel).PropertyChanged, AddressOf ViewModel_PropertyChanged
    End Sub

    ''' <summary>
    ''' A node the view model selects (find, add, copy, delete, drop) is selected in the tree and
    ''' brought into view; the branches on its way are expanded.
    ''' </summary>
    Private Sub ViewModel_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        If e.PropertyName <> "SelNode" OrElse _tree Is Nothing OrElse AssetTreeViewModel.SelNode Is Nothing Then Return
        Dim path As New Stack(Of ITreeNode)
        Dim node = AssetTreeViewModel.SelNode
        While node IsNot Nothing
            path.Push(node)
            node = node.ParentNode
        End While
        Dim parent As ItemsControl = _tree
        For Each n In path
            Dim item = TryCast(parent.ItemContainerGenerator.ContainerFromItem(n), TreeViewItem)
            If item Is Nothing Then Return
            If n Is AssetTreeViewModel.SelNode Then
                item.IsSelected = True
                item.BringIntoView()
            Else
                item.IsExpanded = True
                item.UpdateLayout()
            End If
            parent = item
        Next
    End Sub

    Private Sub Tree_PreviewMouseLeftButtonDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        _dragStart = e.GetPosition(_tree)
    End Sub

    ''' <summary>
    ''' Dragging a node with the left button starts a move; the DragAdorner shows its name beside
    ''' the mouse until it is dropped.
    ''' </summary>
    Private Sub Tree_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs)
        If e.LeftButton <> System.Windows.Input.MouseButtonState.Pressed OrElse Not _dragStart.HasValue OrElse AssetTreeViewModel Is Nothing OrElse AssetTreeViewModel.App.IsViewOnly Then Return
        Dim moved = e.GetPosition(_tree) - _dragStart.Value
        If Math.Abs(moved.X) < System.Windows.SystemParameters.MinimumHorizontalDragDistance AndAlso Math.Abs(moved.Y) < System.Windows.SystemParameters.MinimumVerticalDragDistance Then Return
        Dim node = TryCast(TryCast(e.OriginalSource, System.Windows.FrameworkElement)?.DataContext, TreeNode)
        _dragStart = Nothing
        If node Is Nothing Then Return
        Dim layer = System.Windows.Documents.AdornerLayer.GetAdornerLayer(_tree)
        _dragAdorner = New DragAdorner(_tree, New TextBlock With {.Text = node.DisplayName, .Opacity = 0.7})
        layer?.Add(_dragAdorner)
        System.Windows.DragDrop.DoDragDrop(_tree, node, System.Windows.DragDropEffects.Move)
        layer?.Remove(_dragAdorner)
        _dragAdorner = Nothing
    End Sub

    Private Sub Tree_DragOver(sender As Object, e As System.Windows.DragEventArgs)
        If _dragAdorner IsNot Nothing Then _dragAdorner.Offset = e.GetPosition(_tree)
    End Sub

    ''' <summary>
    ''' The node dropped onto another one is moved by the view model, which also reports a refused
    ''' drop.
    ''' </summary>
    Private Sub Tree_Drop(sender As Object, e As System.Windows.DragEventArgs)
        Dim source = TryCast(e.Data.GetData(GetType(TreeNode)), TreeNode)
        Dim target = TryCast(TryCast(e.OriginalSource, System.Windows.FrameworkElement)?.DataContext, TreeNode)
        If source Is Nothing OrElse AssetTreeViewModel Is Nothing OrElse source Is target Then Return
        AssetTreeViewModel.DropNode(source, target)
        e.Handled = True
    End Sub

End Class
