' Restores the contact types window's saved size and position on initialization and writes them
' back on closing, both through the shared WinStateSaver.Current instance.
Option Explicit On
Option Strict On
Option Infer On

Imports System.ComponentModel
Imports Ixtelix.Windows.Tools

''' <summary>
''' Interaktionslogik für ContactTypesWindow.xaml
''' </summary>
Partial Public Class ContactTypesWindow
    Private Sub ContactTypesWindow_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        WinStateSaver.Current.GetWindowSizeAndPosition(Me)
    End Sub
    Private Sub ContactTypesWindow_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        WinStateSaver.Current.SetWindowSizeAndPosition(Me)
    End Sub
End Class
