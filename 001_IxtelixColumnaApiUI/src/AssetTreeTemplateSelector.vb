' Chooses the WPF data template for each tree item from its node type, fetching it by resource key
' through the container element, which searches up the element tree and throws if the key is
' missing.
Option Explicit On
Option Infer On

Imports System.Windows
Imports System.Windows.Controls
Public Class AssetTreeTemplateSelector
    Inherits System.Windows.Controls.DataTemplateSelector
    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate

        Dim element = DirectCast(container, FrameworkElement)
        Dim node = TryCast(item, ITreeNode)
        ' Items that are not tree nodes get Nothing, which leaves WPF's default template in place.
        If node Is Nothing Then Return Nothing

        Select Case node.NodeType
            Case NodeType.Client, NodeType.Group, NodeType.SubGroup
                Return element.FindResource("TreeNodeTemplate")
            Case NodeType.Location, NodeType.SubLocation, NodeType.OrgUnit, NodeType.SubOrgUnit
                Return element.FindResource("GroupTreeNodeTemplate")
            Case NodeType.Asset, NodeType.SubAsset
                Return element.FindResource("AssetTreeNodeTemplate")
            Case Else
                Return Nothing
        End Select
    End Function

End Class
