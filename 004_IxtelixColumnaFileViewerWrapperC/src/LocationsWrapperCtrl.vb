Imports Ixtelix.Columna.Api.UI
Imports System.ComponentModel
Imports Ixtelix.Columna.Api
Imports Ixtelix.Utilities

''' <summary>
''' This is an interop UserControl.  These can be used on a standard ActiveX form,
''' but have some restrictions.  All method and property calls into them must take into
''' account COM marshalling rules.  That is, only Base Type values such as primitives,
''' strings, and COM objects (here defined as classes marked as ComVisible, as COM
''' operates on interfaces) can be passed as parameters.  For the most part Enums 
''' are also supported, as they are passed as integer values.
''' 
''' The project must have com-interop enabled.
''' 
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)> _
 <ComClass(LocationsWrapperCtrl.ClassId, LocationsWrapperCtrl.InterfaceId, LocationsWrapperCtrl.EventsId)> _
    <System.Runtime.InteropServices.ProgId("Columna.LocationsWrapperCtrl")> _
Public Class LocationsWrapperCtrl

    ''' <summary>
    ''' An instance of the usercontrol to host
    ''' </summary>
    Private LocsControl As LocsAndOrgUnitsControl

    ''' <summary>
    ''' The view model bound to the hosted control
    ''' </summary>
    Private WithEvents LocationsViewModel As LocsAndOrgUnitsViewModel

    Public Sub New()
        InitializeComponent()
        OnCreateControl()
    End Sub

    ''' <summary>
    ''' Init the wrapper control, and the control it hosts
    ''' </summary>
    ''' <param name="app">An application object</param>
    Public Sub InitLocationsControl(app As Object)

        ' Later calls do nothing, so the first app object stays bound. app must be an
        ' Api.Application, or the cast below throws.
        If LocsControl IsNot Nothing Then
            Exit Sub
        End If

        LocsControl = New LocsAndOrgUnitsControl
        Me.SuspendLayout()
        ' Attaching the child between SuspendLayout and ResumeLayout keeps layout from running
        ' part way through.
        ElementHost1.Child = LocsControl
        Me.ResumeLayout(False)

        'instantiate a Locations view model and give a reference to the application object
        LocationsViewModel = New LocsAndOrgUnitsViewModel(CType(app, Api.Application))
        'assign it as the datacontext for the control
        LocsControl.DataContext = LocationsViewModel
        ' Forces a WPF layout pass now that the DataContext is bound.
        LocsControl.UpdateLayout()
    End Sub
    ''' <summary>
    ''' Resizes the control and the element host
    ''' </summary>
    ''' <param name="newWidth">New width</param>
    ''' <param name="newHeight">New height</param>
    Public Sub PBResize(ByVal newWidth As Long, ByVal newHeight As Long)

        ' The host passes Long values; CInt throws OverflowException outside the Int32 range. The
        ' control and ElementHost1 are both sized, so the panel fills the control.
        Me.Width = CInt(newWidth)
        ElementHost1.Width = CInt(newWidth)

        Me.Height = CInt(newHeight)
        ElementHost1.Height = CInt(newHeight)

        Refresh()
    End Sub


    ''' <summary>
    ''' Locations or Classifications were been modified
    ''' </summary>
    Private Sub LocationsViewModel_LocsListChanged() Handles LocationsViewModel.LocsListChanged
        ' Forwards the view model event through the COM-visible event so the host receives it.
        Me.OnLocsListChanged()
    End Sub

    ''' <summary>
    ''' Close Button has been clicked
    ''' </summary>
    Private Sub LocationsViewModel_CloseWindowClick() Handles LocationsViewModel.CloseWindowClick
        ' The lists are saved as the locations and org-units windows save them when closing.
        If LocationsViewModel.Locations.HasChanges Then LocationsViewModel.Locations.Save(False)
        For Each topLocation In LocationsViewModel.Locations
            If topLocation.SubLocations.HasChanges Then topLocation.SubLocations.Save(False)
        Next
        If LocationsViewModel.OrganizationalUnits.HasChanges Then LocationsViewModel.OrganizationalUnits.Save(False)
        For Each topUnit In LocationsViewModel.OrganizationalUnits
            If topUnit.SubOrganizationalUnits.HasChanges Then topUnit.SubOrganizationalUnits.Save(False)
        Next
        Me.OnCloseWindowClick()
    End Sub

#Region " Events "

    ''' <summary>
    ''' Parameterless events exposed through the EventsId interface need no argument marshalling.
    ''' </summary>
    Public Event LocsListChanged()
    Public Sub OnLocsListChanged()
        RaiseEvent LocsListChanged()
    End Sub


    Public Event CloseWindowClick()
    Public Sub OnCloseWindowClick()
        RaiseEvent CloseWindowClick()
    End Sub

#End Region


    ''' <summary>
    ''' Register a class as a Windows Forms control for use in ActiveX containers.
    ''' Adds a registry entry for a toolbox bitmap.
    ''' </summary>
    ''' <param name="t">Class Type</param>
    <System.Runtime.InteropServices.ComRegisterFunction(), _
    System.ComponentModel.EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Sub Register(ByVal t As Type)
        ' The same BitmapId is used in RegFileGen, so the registry and generated reg files agree.
        ComRegistration.RegisterControl(t, BitmapId.ToString)
    End Sub

    ''' <summary>
    ''' Unregister a class as a Windows Forms control.
    ''' </summary>
    ''' <param name="t">Class Type</param>
    <System.Runtime.InteropServices.ComUnregisterFunction(), _
     System.ComponentModel.EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

    ''' <summary>
    ''' RegFileGen.exe calls this once per ComVisible class to emit reg file entries
    ''' </summary>
    ''' <param name="t">c represents the ComVisible class to be registered.</param>
    <ComRegFileGenFunction(), EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Function RegFileGen(ByVal t As Type, _
                                       ByVal customCodeBasePath As String) As String
        Return ComRegistration.RegFileGenControl(t, customCodeBasePath, BitmapId.ToString)
    End Function

    ''' <summary>
    ''' These GUIDs fix the COM identity; changing them breaks hosts registered against the old
    ''' values.
    ''' </summary>
    Public Const ClassId As String = "99DD93E8-F21B-438D-8832-F645CE3F2117"
    Public Const InterfaceId As String = "FE450CEB-0600-4452-969C-89E429D3D4A0"
    Public Const EventsId As String = "0F94BB5F-C3DF-413B-95AA-33F6E22767C2"
    Private Const BitmapId As Integer = 102
#Region " Host Control Hidden UC Implementation "

    Public Delegate Sub ClickEventHandler()
    ''' <summary>
    ''' Shadows the .NET Click with a parameterless delegate the COM host can sink.
    ''' </summary>
    Public Shadows Event Click As ClickEventHandler
    Public Delegate Sub DblClickEventHandler()
    Public Shadows Event DblClick As DblClickEventHandler

    Private Sub InteropUserControl_Click(ByVal sender As Object, _
                                         ByVal e As EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, _
                                               ByVal e As EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

#End Region

#Region " ActiveX Control Members: "

#Region " APPEARANCE "

    ''' <summary>
    ''' Re-declared so Visible and Enabled appear on the COM class interface.
    ''' </summary>
    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal value As Boolean)
            MyBase.Visible = value
        End Set
    End Property
    ''' <summary>
    ''' Enabled Property
    ''' </summary>
    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property
    ''' <summary>
    ''' Appearance Property: ForegroundColor:
    ''' This is typically implemented as a numeric or
    ''' enum property.
    ''' </summary>
    Public Property ForegroundColor() As Integer
        Get
            ' Converts between Color and the OLE colour integer the host uses.
            Return ActiveXControlHelpers.GetOleColorFromColor(ForeColor)
        End Get
        Set(ByVal value As Integer)
            ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property
    ''' <summary>
    ''' Appearance Property: BackgroundColor
    ''' This is typically implemented as a numeric
    ''' or enum property.
    ''' </summary>
    Public Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(BackColor)
        End Get
        Set(ByVal value As Integer)
            BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Overrides Property BackgroundImage() As Image
        Get
            ' The getter always returns Nothing and the setter always clears the base image.
            Return Nothing
        End Get
        Set(ByVal value As Image)
            'If you need a background image, use a PictureBox.
            If value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not " & _
                  "supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

#End Region

#Region " BEHAVIOR "
    ''' <summary>
    ''' Behavior Method: Refresh
    ''' </summary>
    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

#End Region
#End Region

#Region " WndProc, Focus, Validation Support "

    Private Sub UserControl_LostFocus(ByVal sender As Object, _
                                      ByVal e As EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    <System.Security.Permissions.SecurityPermission( _
       System.Security.Permissions.SecurityAction.LinkDemand, _
       Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Standard Win32 message numbers: WM_PARENTNOTIFY is 0x210, WM_LBUTTONDOWN 0x201,
        ' WM_RBUTTONDOWN 0x204.
        Const WM_PARENTNOTIFY As Integer = 528
        Const WM_DESTROY As Integer = 2
        Const WM_SETFOCUS As Integer = 7
        Const WM_LBUTTONDOWN As Integer = 513
        Const WM_RBUTTONDOWN As Integer = 516

        ' Some hosts never raise Enter when focus arrives from outside, so it is raised here on
        ' WM_SETFOCUS.
        If m.Msg = WM_SETFOCUS Then
            OnEnter(New System.EventArgs)
        ElseIf m.Msg = WM_PARENTNOTIFY AndAlso _
            (m.WParam.ToInt32 = WM_LBUTTONDOWN OrElse _
               m.WParam.ToInt32 = WM_RBUTTONDOWN) Then
            ' A click on a child window reaches this control only as WM_PARENTNOTIFY; Enter is
            ' raised only when focus is not already inside, so it does not fire twice.
            If Not ContainsFocus Then
                OnEnter(New System.EventArgs)
            End If
        ElseIf m.Msg = WM_DESTROY Then
            ' The host has destroyed the window, so the control disposes itself; the guard stops a
            ' second or re-entrant Dispose.
            If Not IsDisposed AndAlso Not Disposing AndAlso Not RecreatingHandle Then
                Dispose()
            End If
        End If

        ' Every message, handled or not, still goes to the base handler.
        MyBase.WndProc(m)
    End Sub
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, _
     ByVal e As System.Windows.Forms.ControlEventArgs) _
     Handles Me.ControlAdded

        ' Each added child is wired to ValidationHandler so focus leaving it reaches this control.
        ActiveXControlHelpers.WireUpHandlers(e.Control, _
                  AddressOf ValidationHandler)
    End Sub

    Friend Sub ValidationHandler(ByVal sender As Object, _
                                 ByVal e As System.EventArgs)

        ' Runs when focus leaves a child; Leave and validation fire only once focus has left the
        ' whole control.
        If Not ContainsFocus Then
            OnLeave(e)
            If CausesValidation Then
                Dim Args As New CancelEventArgs
                OnValidating(Args)
                ' A cancelled validation puts focus back on the active child; otherwise Validated
                ' follows.
                If Args.Cancel AndAlso Me.ActiveControl IsNot Nothing Then
                    ActiveControl.Focus()
                Else
                    OnValidated(e)
                End If
            End If
        End If

    End Sub

#End Region
End Class
