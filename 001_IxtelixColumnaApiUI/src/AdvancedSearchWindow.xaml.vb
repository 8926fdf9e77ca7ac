' Restores the window's saved size and position when it initializes and saves them again on
' closing. On closing it also resets the search field of an attached AssetTreeViewModel to None.
Imports System.ComponentModel
Imports System.Windows
Imports Ixtelix.Windows.Tools

Public Class AdvancedSearchWindow
    Sub New()
        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub AdvancedSearchWindow_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        WinStateSaver.Current.GetWindowSizeAndPosition(Me)
    End Sub

    Private Sub AdvancedSearchWindow_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        WinStateSaver.Current.SetWindowSizeAndPosition(Me)
        ' TryCast yields Nothing when the DataContext is missing or of another type, so the reset
        ' is then skipped.
        Dim atvm As AssetTreeViewModel = TryCast(Me.DataContext, AssetTreeViewModel)
        If atvm IsNot Nothing Then
            atvm.SearchAndFilterHelper.SearchField = Columna.Api.SearchField.None
        End If
    End Sub

End Class
