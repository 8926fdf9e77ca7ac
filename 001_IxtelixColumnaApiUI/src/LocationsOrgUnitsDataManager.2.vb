Option Explicit On
Option Strict On
Option Infer On

Imports Ixtelix.Data
Imports Ixtelix.Windows.Tools
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Markup
Imports Ixtelix.Common.model

''' <summary>
''' COM clients bind to this GUID and to the member order and signatures, so keep all of them
''' unchanged.
''' </summary>
<ComVisible(True)>
<Guid("65A22DBC-36E4-4E9F-954D-6BFE6EDF85A8")>
Public Interface ILocationsOrgUnitsDataManager

#Region " "

    Sub OpenFormLocations(app As Application)
    Sub OpenFormOrgUnits(app As Application)
    Function NewGroup(app As Application, groupKey As String, level As Integer) As String
    Sub EditGroup(app As Application, groupKey As String)
#End Region

End Interface

Partial Public Class LocationsOrgUnitsDataManager
    Implements ILocationsOrgUnitsDataManager, IDisposable

#Region " Members "

    ''' <summary>
    '''     Das einzige Window dieses Typs, das existieren darf.
    ''' </summary>
    Private _orgUnitsWin As OrgUnitsWindow

    ''' <summary>
    ''' Kept for reuse, like _orgUnitsWin: a visible window is activated instead of opening a second
    ''' one.
    ''' </summary>
    Private _locationsWin As LocationsWindow

    Private _app As Application
#End Region


#Region " Constructor "

    Public Sub New(app As Application)
        _app = app
    End Sub

#End Region


    ''' <summary>
    '''     Shows the window for the organizational units; an already visible one is activated.
    ''' </summary>
    ''' <param name="app">the parent Application Object</param>
    Public Sub OpenFormOrgUnits(app As Application) Implements ILocationsOrgUnitsDataManager.OpenFormOrgUnits
        ' If no window exists yet, ?. yields Nothing, which If treats as False. A closed window is
        ' not visible either, so both cases build a new window.
        If _orgUnitsWin?.IsVisible Then
            _orgUnitsWin.Activate()
            Return
        End If

        Dim label = app.GetLabel(Model.Labels.lblOrganizationalUnits)

        ' Each window gets its own view model, so the locations window and the org units window
        ' keep separate unsaved state.
        _orgUnitsWin = New OrgUnitsWindow With {
            .Content = New LocsAndOrgUnitsControl,
            .Owner = app.MainWindow,
            .DataContext = New LocsAndOrgUnitsViewModel(app, label),
            .Tag = app
        }

        AddHandler _orgUnitsWin.Loaded, AddressOf Me.LocationsAndOrgUnitsWin_Loaded
        _orgUnitsWin.Show()
    End Sub

    Private Sub LocationsAndOrgUnitsWin_Loaded(sender As Object, e As EventArgs)
        Dim win As Window = DirectCast(sender, Window)
        ' Toggling Topmost on and off brings the window to the front without leaving it always on
        ' top.
        win.Topmost = True
        win.Topmost = False
        win.Focus()
    End Sub

    ''' <summary>
    '''     Shows the window for the locations; an already visible one is activated.
    ''' </summary>
    ''' <param name="app">the parent Application Object</param>
    Public Sub OpenFormLocations(app As Application) Implements ILocationsOrgUnitsDataManager.OpenFormLocations
        If _locationsWin?.IsVisible Then
            _locationsWin.Activate()
            Return
        End If

        Dim label = app.GetLabel(Model.Labels.lblLocations)

        _locationsWin = New LocationsWindow With {
            .Content = New LocsAndOrgUnitsControl,
            .Owner = app.MainWindow,
            .DataContext = New LocsAndOrgUnitsViewModel(app, label),
            .Tag = app
        }

        AddHandler _locationsWin.Loaded, AddressOf Me.LocationsAndOrgUnitsWin_Loaded
        _locationsWin.Show()
    End Sub

    Public Sub EditGroup(app As Application, groupId As String) Implements ILocationsOrgUnitsDataManager.EditGroup
        Debug.Print("EditGroup groupKey=" & groupId)
    End Sub

    ''' <summary>
    ''' Not on the COM interface. Every call opens another window with no reuse check. The title and
    ''' Tag come from _app, while the owner comes from the argument.
    ''' </summary>
    Public Sub OpenContactTypesWindow(app As Application)
        Dim win = New ContactTypesWindow With {
            .Title = _app.GetLabel("Kontaktarten"),
            .Owner = app.MainWindow,
            .Tag = _app
            }
        win.Show()
    End Sub

End Class
