' Code-behind for the contact types grid that passes user actions to the ContactTypesViewModel in
' its DataContext. A double-click calls EditContactType with the containing window, and the Delete
' key calls DeleteContactType. Without that view model, neither action does anything.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class ContactTypesControl

    Private ReadOnly Property ContactTypesViewModel As ContactTypesViewModel
        Get
            Return TryCast(DataContext, ContactTypesViewModel)
        End Get
    End Property

    Private Sub dgContactTypes_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles dgContactTypes.MouseDoubleClick
        If Me.ContactTypesViewModel IsNot Nothing Then
            Me.ContactTypesViewModel.EditContactType(Window.GetWindow(Me))
            ' Marking the double-click as handled stops it from being routed further.
            e.Handled = True
        End If
    End Sub

    Private Sub dgContactTypes_KeyDown(sender As Object, e As KeyEventArgs) Handles dgContactTypes.KeyDown
        If Me.ContactTypesViewModel IsNot Nothing Then
            If e.Key = Key.Delete Then
                Me.ContactTypesViewModel.DeleteContactType()
            End If
        End If
    End Sub
End Class
