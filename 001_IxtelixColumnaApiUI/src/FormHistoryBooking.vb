' Closes the booking history window when its close button is clicked.
Imports Ixtelix.Common

Public Class FormHistoryBooking

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
