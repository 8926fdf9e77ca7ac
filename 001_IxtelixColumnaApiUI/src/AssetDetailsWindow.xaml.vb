' Restores the window's saved size and position on initialization and stores them on closing, both
' through the shared WinStateSaver instance.
Imports System.ComponentModel
Imports System.Windows
Imports Ixtelix.Windows.Tools

Public Class AssetDetailsWindow
    Sub New()
        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub AssetDetailsWindow_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        WinStateSaver.Current.GetWindowSizeAndPosition(Me)
    End Sub

    Private Sub AssetDetailsWindow_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        WinStateSaver.Current.SetWindowSizeAndPosition(Me)
    End Sub

End Class
