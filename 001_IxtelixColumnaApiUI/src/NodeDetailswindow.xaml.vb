' Details window for a tree node that takes its starting position from the view model when loaded
' and clears the view model's selected node when closed.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Windows

''' <summary>
''' Interaktionslogik für NodeDetailsWindow.xaml
''' </summary>
Partial Public Class NodeDetailsWindow

    Private ReadOnly Property NodeDetailsViewModel As NodeDetailsViewModel
        Get
            Return TryCast(DataContext, NodeDetailsViewModel)
        End Get
    End Property

    Private Sub NodeDetailsWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ' When the DataContext is not a NodeDetailsViewModel, the window keeps its default
        ' placement and is not activated.
        If NodeDetailsViewModel IsNot Nothing Then
            Me.Top = NodeDetailsViewModel.WinTop
            Me.Left = NodeDetailsViewModel.WinLeft
            Activate()
        End If
    End Sub


    Private Sub NodeDetailsWindow_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        If NodeDetailsViewModel IsNot Nothing Then NodeDetailsViewModel.SelNode = Nothing
    End Sub

End Class
