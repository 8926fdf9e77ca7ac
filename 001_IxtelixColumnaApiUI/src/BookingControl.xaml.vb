Imports System.Windows.Controls

Public Class BookingControl

    Private Sub dgBooking_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles dgBooking.SelectionChanged
        ' Keeps the selected booking visible, including selections set from code.
        ' After a deletion nothing is selected, and ScrollIntoView does not take Nothing.
        If dgBooking.SelectedItem IsNot Nothing Then dgBooking.ScrollIntoView(dgBooking.SelectedItem)
    End Sub
End Class
