' Wraps a tree node collection in a sorted WPF collection view for binding, ordering nodes by
' TvType descending, then SortValue and DisplayName ascending.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows.Data
Imports Ixtelix.Columna.Dal

Public Class TreeItemsSourceConverter
    Implements IValueConverter


    Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' The cast throws if value is a different collection type.
        Dim nodes As ObservableCollection(Of ITreeNode) = CType(value, ObservableCollection(Of ITreeNode))
        Dim collview As CollectionViewSource = New CollectionViewSource With {.Source = nodes}
        Dim myview As ICollectionView = collview.View

        ' View is Nothing when Source is Nothing, so null input returns Nothing.
        If myview Is Nothing Then Return Nothing

        ' Keys apply in the order added: nodes with equal TvType fall back to SortValue, then
        ' DisplayName.
        myview.SortDescriptions.Add(New SortDescription("TvType", ListSortDirection.Descending))
        myview.SortDescriptions.Add(New SortDescription("SortValue", ListSortDirection.Ascending))
        myview.SortDescriptions.Add(New SortDescription("DisplayName", ListSortDirection.Ascending))

        Return myview
    End Function

    Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        Return Nothing
    End Function

End Class
