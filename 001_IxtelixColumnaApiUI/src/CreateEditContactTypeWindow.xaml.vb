' Dialog for creating or editing the contact type bound as its DataContext, which reports the
' outcome through DialogResult. The Save and Cancel buttons set buttonClicked before closing, so
' the Closing handler asks about saving only when the window is closed some other way. Size and
' position are restored on initialization and stored once a close actually goes ahead.
Option Explicit On
Option Strict On
Option Infer On

Imports System.Windows
Imports Ixtelix.Windows.Tools

''' <summary>
''' Interaktionslogik für CreateEditContactTypeWindow.xaml
''' </summary>
Partial Public Class CreateEditContactTypeWindow

    ''' <summary>
    ''' Tells Closing to skip the save prompt. A failed save resets it, so a later close by other
    ''' means still asks.
    ''' </summary>
    Private buttonClicked As Boolean = False

    Private ReadOnly Property ContactType As ContactType
        Get
            Return TryCast(DataContext, ContactType)
        End Get
    End Property

    Private Sub CreateEditContactTypeWindow_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        WinStateSaver.Current.GetWindowSizeAndPosition(Me)
    End Sub

    Private Sub CreateEditContactTypeWindow_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Not buttonClicked Then
            ' Cancel is the preselected answer, and it keeps the window open.
            Select Case MessageBox.Show(UIStrings.msgSaveChanges, Title, MessageBoxButton.YesNoCancel, MessageBoxImage.Question, MessageBoxResult.Cancel)
                Case MessageBoxResult.Cancel
                    e.Cancel = True
                    Return
                Case MessageBoxResult.Yes
                    ' A Yes answer still needs the data to pass the check; otherwise the close is
                    ' cancelled so the user can correct it.
                    If UIHelper.CheckData(Me.ContactType, Me.Title, True, True) Then
                        Me.DialogResult = True
                    Else
                        e.Cancel = True
                        Return
                    End If
                Case MessageBoxResult.No
                    Me.DialogResult = False
            End Select
        End If

        ' Reached only when the close is not cancelled, so the state is stored once per real
        ' close.
        WinStateSaver.Current.SetWindowSizeAndPosition(Me)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As RoutedEventArgs) Handles btnCancel.Click
        buttonClicked = True

        Me.DialogResult = False
        Me.Close()
    End Sub


    Private Sub btnSave_Click(sender As Object, e As RoutedEventArgs) Handles btnSave.Click
        buttonClicked = True

        If Not UIHelper.CheckData(Me.ContactType, Me.Title, True, True) Then
            txtDescription.Focus()
            buttonClicked = False
            Return
        End If

        Me.DialogResult = True
        Me.Close()
    End Sub

End Class
