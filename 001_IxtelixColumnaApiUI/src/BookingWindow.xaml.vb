' Restores the booking window's saved size and position on initialization and stores them on
' closing, both through WinStateSaver.Current.
Option Explicit On
Option Strict On
Option Infer On

Imports System.ComponentModel
Imports Ixtelix.Windows.Tools

Partial Public Class BookingWindow
    Private Sub BookingWindow_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        WinStateSaver.Current.GetWindowSizeAndPosition(Me)
    End Sub

    Private Sub BookingWindow_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        WinStateSaver.Current.SetWindowSizeAndPosition(Me)
    End Sub
End Class
