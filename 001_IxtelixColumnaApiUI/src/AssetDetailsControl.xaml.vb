' WPF code-behind that reads its DataContext as an AssetDetailsViewModel and, once loaded, puts
' keyboard focus in the name box when the asset being shown is new.
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Ixtelix.Windows.Controls

Partial Public Class AssetDetailsControl

    Sub New()

        InitializeComponent()
    End Sub


    Public ReadOnly Property AssetDetailsViewModel As AssetDetailsViewModel
        Get
            Return TryCast(DataContext, AssetDetailsViewModel)
        End Get
    End Property

    Private Sub AssetDetailsControl_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        If Me.AssetDetailsViewModel IsNot Nothing Then
            If Me.AssetDetailsViewModel.Asset.IsNew Then
                Me.txtName.Focus()
                Keyboard.Focus(Me.txtName)
            End If
        End If
    End Sub

End Class
