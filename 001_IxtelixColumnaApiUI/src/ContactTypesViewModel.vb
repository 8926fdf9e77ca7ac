' Backs a window for managing contact types: it exposes the application's contact-type collection,
' a current selection and commands to create, edit, delete and close. Create and edit take the
' owner window as their command parameter and open a modal CreateEditContactTypeWindow bound
' directly to a ContactType. The dialog's result decides between Save and Cancel on that entry.
' After the collection is saved, the application's collection is reset. When the application
' reports a changed ContactTypesCollection, this view model re-raises the change as ContactTypes
' so bindings reread it.
Imports Ixtelix.Columna.Dal
Imports System.ComponentModel
Imports System.Windows
Imports Ixtelix.Windows.Controls.Core
Imports System.Windows.Input
Imports Ixtelix.Windows.Tools

''' <summary>
''' Definition folgender Kontakttypen verwaltet: [Meeting (1500), Gespräch (1510), Telefon (1520), TV (1530), Radio (1540)] 
''' </summary>
Public Class ContactTypesViewModel
    Implements INotifyPropertyChanged


    ''' <summary>
    ''' The application is stored before the first selection is made, because ContactTypes reads
    ''' through App. The selection starts at the first entry, or Nothing when the collection is
    ''' empty.
    ''' </summary>
    Public Sub New(app As Application)
        If app Is Nothing Then
            Throw New ArgumentNullException("app")
        End If

        Me._app = app
        Me.SelContactType = Me.ContactTypes.FirstOrDefault()
    End Sub


#Region "Properties"

    Private WithEvents _app As Application
    Public ReadOnly Property App() As Application
        Get
            Return Me._app
        End Get
    End Property

    Public ReadOnly Property ContactTypes() As ContactTypes
        Get
            Return Me.App.ContactTypesCollection
        End Get
    End Property

    Private _selContactType As ContactType
    Public Property SelContactType() As ContactType
        Get
            Return Me._selContactType
        End Get
        Set(value As ContactType)
            ' Assigning an equal value raises no PropertyChanged event.
            If Not Object.Equals(Me._selContactType, value) Then
                Me._selContactType = value
                Me.OnPropertyChanged("SelContactType")
            End If
        End Set
    End Property


#End Region

#Region "Command CreateContactTypeCommand"

    Private _CreateContactType As ICommand
    Public ReadOnly Property CreateContactTypeCommand() As ICommand
        Get
            If Me._CreateContactType Is Nothing Then
                ' A parameter that is not a Window becomes Nothing through TryCast, and
                ' CreateContactType then does nothing. The command is always enabled.
                Me._CreateContactType = New RelayCommand(Of Object)(Sub(win As Object) Me.CreateContactType(TryCast(win, System.Windows.Window)), Function() True)
            End If

            Return Me._CreateContactType
        End Get
    End Property
''' <summary>
''' The new entry is added through App.ContactTypes and tagged with the current client number,
''' language code and Custom definition type before the dialog shows it.
''' </summary>
Private Sub CreateContactType(ownerWin As System.Windows.Window)
        If ownerWin IsNot Nothing Then
            UIHelper.SetWaitCursor()

            Dim newDefType As ContactType = Me.App.ContactTypes.AddNew()
            newDefType.ClientNumber = Me.App.ClientNumber
            newDefType.LanguageCode = Me.App.GetLanguageCode()
            newDefType.DefinitionType = ContactDefinitionType.Custom

            Dim win As New CreateEditContactTypeWindow()
            win.DataContext = newDefType
            win.Owner = ownerWin
            ' The wait cursor is removed while the modal dialog is open and set again for the save
            ' or cancel that follows.
            UIHelper.RemoveWaitCursor()
            Dim dialogResult As Boolean? = win.ShowDialog()
            UIHelper.SetWaitCursor()
            ' A False result discards the new entry through Cancel. Otherwise the entry and the
            ' collection are saved, the application's collection is reset, and the new entry
            ' becomes the selection.
            If Not dialogResult Then
                newDefType.Cancel()
            Else
                newDefType.Save(False)
                Me.ContactTypes.Save(False)
                Me.App.ResetContactTypesCollection()
                Me.SelContactType = newDefType
            End If
            UIHelper.RemoveWaitCursor()
        End If
    End Sub
#End Region

#Region "Command EditContactTypeCommand"

    Private _EditContactType As ICommand
    Public ReadOnly Property EditContactTypeCommand() As ICommand
        Get
            If Me._EditContactType Is Nothing Then
                Me._EditContactType = New RelayCommand(Of Object)(Sub(win As Object) Me.EditContactType(TryCast(win, System.Windows.Window)), Function() True)
            End If
            Return Me._EditContactType
        End Get
    End Property
''' <summary>
''' Editing works on the selected instance itself, so dialog changes go straight into it until Save
''' or Cancel. Entries of the Default definition type are refused with a message.
''' </summary>
Friend Sub EditContactType(ownerWin As System.Windows.Window)
        If Me.SelContactType IsNot Nothing AndAlso ownerWin IsNot Nothing Then
            UIHelper.SetWaitCursor()

            If Me.SelContactType.DefinitionType = ContactDefinitionType.[Default] Then
                'Default kann nicht geändert werden
                System.Windows.MessageBox.Show("Sie können Default-Kontakttypen nicht ändern.", "Kontakttyp ändern", MessageBoxButton.OK, MessageBoxImage.Exclamation)
                UIHelper.RemoveWaitCursor()
            Else
                Dim win As New CreateEditContactTypeWindow()
                win.DataContext = Me.SelContactType
                win.Owner = ownerWin
                UIHelper.RemoveWaitCursor()
                Dim dialogResult As Boolean? = win.ShowDialog()
                UIHelper.SetWaitCursor()
                If Not dialogResult Then
                    Me.SelContactType.Cancel()
                Else
                    Me.SelContactType.Save(False)
                End If

                ' The collection view is refreshed after both outcomes so the list reflects the
                ' saved or reverted values.
                Me.ContactTypes.Refresh()
                UIHelper.RemoveWaitCursor()
            End If
        End If
    End Sub
#End Region

#Region "Command DeleteContactTypeCommand"

    Private _DeleteContactType As ICommand
    Public ReadOnly Property DeleteContactTypeCommand() As ICommand
        Get
            If Me._DeleteContactType Is Nothing Then
                Me._DeleteContactType = New RelayCommand(Sub() Me.DeleteContactType(), Function() True)
            End If
            Return Me._DeleteContactType
        End Get
    End Property
''' <summary>
''' The user confirms deletion first. The save and reset run only when Remove reports that the entry
''' was removed.
''' </summary>
Friend Sub DeleteContactType()
        If Me.SelContactType IsNot Nothing Then
            UIHelper.SetWaitCursor()

            If System.Windows.MessageBox.Show(String.Format(UIStrings.msgDeleteEntity, Me.SelContactType), "Kontakttyp", MessageBoxButton.YesNo, MessageBoxImage.Question) = MessageBoxResult.Yes Then
                If Me.ContactTypes.Remove(Me.SelContactType) Then
                    Me.ContactTypes.Save(False)
                    Me.App.ResetContactTypesCollection()
                End If
            End If
            UIHelper.RemoveWaitCursor()
        End If
    End Sub
#End Region

#Region "Command CloseWindowCommand"

    Private _CloseWindow As ICommand

    Public ReadOnly Property CloseWindowCommand() As ICommand
        Get
            If Me._CloseWindow Is Nothing Then
                ' The can-execute predicate enables the command only for a Window parameter,
                ' matching the DirectCast in the action.
                Me._CloseWindow = New RelayCommand(Of Object)(Sub(win As Object)
                                                                  DirectCast(win, System.Windows.Window).Close()
                                                              End Sub, Function(win As Object) TypeOf (win) Is System.Windows.Window)
            End If
            Return Me._CloseWindow
        End Get
    End Property

#End Region

#Region "INotifyPropertyChanged Member"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region

    ''' <summary>
    ''' Only the ContactTypesCollection change is forwarded, because ContactTypes reads that
    ''' property of the application. Other application property changes are ignored.
    ''' </summary>
    Private Sub _app_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Handles _app.PropertyChanged
        Select Case e.PropertyName
            Case "ContactTypesCollection"
                Me.OnPropertyChanged("ContactTypes")
        End Select
    End Sub


End Class
