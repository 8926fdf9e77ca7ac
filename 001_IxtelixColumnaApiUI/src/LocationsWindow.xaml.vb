' Locations window that restores its saved size and position on initialization and, when closing,
' saves pending location changes before storing the window state.
Option Explicit On
Option Strict On
Option Infer On

Imports System.ComponentModel
Imports Ixtelix.Windows.Tools

''' <summary>
''' Interaktionslogik für LocationsWindow.xaml
''' </summary>
Partial Public Class LocationsWindow

    Private Sub LocationsWindow_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        WinStateSaver.Current.GetWindowSizeAndPosition(Me)
    End Sub

    Private Sub LocationsWindow_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Dim vm = TryCast(DataContext, LocsAndOrgUnitsViewModel)
        ' Without the expected view model, nothing is saved, not even the window state.
        If vm Is Nothing Then Return

        UIServices.SetBusyState()

        ' Top-level locations are saved first, then each top location's sub-locations, each only
        ' when it has changes.
        If vm.Locations.HasChanges Then vm.Locations.Save(False)
        For Each topLocation In vm.Locations
            If topLocation.SubLocations.HasChanges Then topLocation.SubLocations.Save(False)
        Next

        WinStateSaver.Current.SetWindowSizeAndPosition(Me)
    End Sub

End Class
