' Organizational units window that restores its saved size and position on initialization and,
' when closing, saves pending unit changes before storing the window state.
Option Explicit On
Option Strict On
Option Infer On

Imports System.ComponentModel
Imports Ixtelix.Windows.Tools

''' <summary>
''' Interaktionslogik für OrgUnitsWindow.xaml
''' </summary>
Partial Public Class OrgUnitsWindow

    Private Sub OrgUnitsWindow_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        WinStateSaver.Current.GetWindowSizeAndPosition(Me)
    End Sub

    Private Sub OrgUnitsWindow_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Dim vm = TryCast(DataContext, LocsAndOrgUnitsViewModel)
        ' Without the expected view model, the handler returns early and neither the units nor the
        ' window state are saved.
        If vm Is Nothing Then Return

        UIServices.SetBusyState()

        ' Top-level units are saved first, then each top unit's sub-units, each collection only
        ' when it reports changes.
        If vm.OrganizationalUnits.HasChanges Then vm.OrganizationalUnits.Save(False)
        For Each topUnit In vm.OrganizationalUnits
            If topUnit.SubOrganizationalUnits.HasChanges Then topUnit.SubOrganizationalUnits.Save(False)
        Next

        WinStateSaver.Current.SetWindowSizeAndPosition(Me)
    End Sub
End Class
