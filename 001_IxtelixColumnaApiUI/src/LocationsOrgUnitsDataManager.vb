Imports System.Runtime.InteropServices
Imports Ixtelix.Columna.Api

<ComVisible(True)> _
<ProgId("Columna.LocationsOrgUnitsDataManager")> _
<Guid("01CDB30D-CE97-4FA9-857E-6B89546C875E")> _
<ClassInterface(ClassInterfaceType.None)> _
<ComDefaultInterface(GetType(Ixtelix.Columna.Api.UI.ILocationsOrgUnitsDataManager))> _
Public Class LocationsOrgUnitsDataManager
    Implements Ixtelix.Columna.Api.UI.ILocationsOrgUnitsDataManager

#Region " Menu Properties "

    Public Sub OpenFormLocations(ByVal app As Application) Implements ILocationsOrgUnitsDataManager.OpenFormLocations
        Dim frm As New FormLocations
        frm.ControlLocations1.DataSource = app.Locations
        frm.ShowDialog()
    End Sub

    Public Sub OpenFormOrgUnits(ByVal app As Application) Implements ILocationsOrgUnitsDataManager.OpenFormOrgUnits
        Using frm As New FormOrganizationalUnits
            frm.ControlOrganizationalUnits1.App = app
            frm.ControlOrganizationalUnits1.DataSource = app.OrganizationalUnits
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Level 2 lists the subgroups of the group with groupKey. Level 1 lists the top-level groups
    ''' and marks the new group as childless. Any other level leaves frm.Groups unset.
    ''' </summary>
    Public Function NewGroup(app As Application, groupKey As String, level As Integer) As String Implements ILocationsOrgUnitsDataManager.NewGroup
        Using frm As New FormGroup
            frm.newMode = True
            frm.ControlGroup1.CurrentGroup = New Group

            If (level = 2) Then
                frm.Groups = app.Groups.FindByKey(groupKey).SubGroups
            Else
                If (level = 1) Then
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
                Dim g = app.Groups.FindByKey(frm.ControlGroup1.CurrentGroup.Key)
                frm.Groups = g.SubGroups
            Else
                frm.Groups = app.Groups
            End If
            frm.ShowDialog()
        End Using
    End Sub

#End Region


End Class
