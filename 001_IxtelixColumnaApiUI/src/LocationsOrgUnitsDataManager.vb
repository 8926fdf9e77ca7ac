Imports System.Runtime.InteropServices
Imports Ixtelix.Columna.Api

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

<ComVisible(True)> _
<ProgId("Columna.LocationsOrgUnitsDataManager")> _
<Guid("01CDB30D-CE97-4FA9-857E-6B89546C875E")> _
<ClassInterface(ClassInterfaceType.None)> _
<ComDefaultInterface(GetType(Ixtelix.Columna.Api.UI.ILocationsOrgUnitsDataManager))> _
Public Class LocationsOrgUnitsDataManager
    Implements Ixtelix.Columna.Api.UI.ILocationsOrgUnitsDataManager

    Private _app As Application

#Region " Constructor "

    ''' <summary>
    ''' COM creates the manager through its ProgId, without an application.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(app As Application)
        _app = app
    End Sub

#End Region

#Region " Menu Properties "

    Public Sub OpenFormLocations(ByVal app As Application) Implements ILocationsOrgUnitsDataManager.OpenFormLocations
        Dim frm As New FormLocations
        frm.ControlLocations1.App = app
        frm.ControlLocations1.DataSource = app.RootLocations
        frm.ShowDialog()
    End Sub

    Public Sub OpenFormOrgUnits(ByVal app As Application) Implements ILocationsOrgUnitsDataManager.OpenFormOrgUnits
        Using frm As New FormOrganizationalUnits
            frm.ControlOrganizationalUnits1.App = app
            frm.ControlOrganizationalUnits1.DataSource = app.RootOrgUnits
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Level 2 places the new group under the group with groupKey and lists its subgroups. Level 1
    ''' places it under the client, lists the groups and marks it as childless. Any other level
    ''' leaves frm.Groups unset.
    ''' </summary>
    Public Function NewGroup(app As Application, groupKey As String, level As Integer) As String Implements ILocationsOrgUnitsDataManager.NewGroup
        Using frm As New FormGroup
            frm.newMode = True
            frm.ControlGroup1.CurrentGroup = New Group

            If (level = 2) Then
                frm.ControlGroup1.CurrentGroup.ParentGroupKey = groupKey
                frm.Groups = app.Groups.FindByKey(groupKey).SubGroups
            Else
                If (level = 1) Then
                    frm.ControlGroup1.CurrentGroup.ParentGroupKey = app.SelectedClient.Key
                    frm.ControlGroup1.CurrentGroup.HasChildren = False
                    frm.Groups = app.Groups
                End If
            End If

            ' Any result other than Cancel returns the new key, not only OK. Cancel returns an
            ' empty string.
            If (frm.ShowDialog <> DialogResult.Cancel) Then
                Return frm.Group.Key
            Else
                Return ""
            End If
        End Using
    End Function

    Public Sub EditGroup(app As Application, groupKey As String) Implements ILocationsOrgUnitsDataManager.EditGroup
        Using frm As New FormGroup
            ' An unknown key leaves CurrentGroup as Nothing, and the dialog then falls back to the
            ' top-level groups.
            frm.ControlGroup1.CurrentGroup = app.Groups.FindByKey(groupKey)
            If (Not frm.ControlGroup1.CurrentGroup Is Nothing) Then
                ' OK saves frm.Groups, so it is the list that holds the group: its parent's
                ' subgroups, or the top-level groups.
                Dim g = app.Groups.FindByKey(frm.ControlGroup1.CurrentGroup.ParentGroupKey)
                frm.Groups = If(g Is Nothing, app.RootGroups, g.SubGroups)
            Else
                frm.Groups = app.Groups
            End If
            frm.ShowDialog()
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Not on the COM interface. Every call opens another window with no reuse check. The view
    ''' model and Tag come from _app, while the owner is the main window of a WPF host, if any.
    ''' </summary>
    Public Sub OpenContactTypesWindow(app As Application)
        Dim win = New ContactTypesWindow With {
            .DataContext = New ContactTypesViewModel(_app),
            .Owner = System.Windows.Application.Current?.MainWindow,
            .Tag = _app
            }
        win.Show()
    End Sub

End Class
