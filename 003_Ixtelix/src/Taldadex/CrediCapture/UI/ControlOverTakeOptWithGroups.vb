' A COM-exposed WinForms user control for editing an OverTakeOptions object, with the asset group
' and subgroup picked from two linked combo boxes. Setting Application reads the current combo
' selection and then rebuilds or refreshes the combo data through FillComboBoxes. Setting
' OverTakeOptions checks its group keys against that application and passes the object to the
' embedded options control, so Application should be set first or the keys are blanked. The second
' half adapts the control for ActiveX hosts: registration hooks, OLE colour conversion, focus and
' validation emulation, and self-disposal when the host destroys the window.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.Columna.Api
Imports Ixtelix.Core
Imports Ixtelix.Utilities

Namespace Taldadex.CrediCapture.UI
<ComClass(ControlOverTakeOptWithGroups.ClassId, ControlOverTakeOptWithGroups.InterfaceId, ControlOverTakeOptWithGroups.EventsId)>
<ProgId("Taldadex.CtrlOverTakeOptWithGroups")>
<DefaultBindingProperty("OverTakeOptions")>
Public Class ControlOverTakeOptWithGroups
    'You can add properties to this UserControl and they will be exposed to COM users (com visibility scoped at the assembly level with ComVisible).


    Private anlApp As Columna.Api.Application
    ''' <summary>
    ''' Combo data built from the application's groups. It is cleared only when Application becomes
    ''' Nothing; while an application stays set, FillComboBoxes calls Refresh on it instead of
    ''' rebuilding it.
    ''' </summary>
    Private groupsCboItems As CboItems
    Private _app As Columna.Api.Application
    Private _selGroupKey As String
    Private _selSubGroupKey As String

    ''' <summary>
    ''' These GUIDs fix the COM class, interface and event interface identities, so existing COM
    ''' registrations and clients depend on them staying unchanged.
    ''' </summary>
    Public Const ClassId = "09e5e221-8594-4a77-a22a-39f2c3c7a1d2"
    Public Const InterfaceId = "b472d9d1-32d5-46df-895c-9bdd3270b9b7"
    Public Const EventsId = "b4672315-91dc-4057-a357-f59e32a9b094"

    'Bitmap for the control in the toolbox needs to be added.
    Private Const BitmapId = 101

    ''' <summary>
    ''' Raised from the base Click and DoubleClick handlers so COM clients receive them through the
    ''' events interface.
    ''' </summary>
    Public Event Click()
    Public Event DblClick()

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        OnCreateControl()
    End Sub

#Region " Properties "

    <Browsable(False), Bindable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Application As Columna.Api.Application
        Get
            Return _app
        End Get
        Set
            _app = Value
            If _app Is Nothing Then
                ' Binding to a Type gives an empty typed list. Because groupsCboItems is also
                ' cleared, FillComboBoxes then sees no CboItems and installs the placeholder list.
                GroupsBindingSource.DataSource = GetType(CboItems)
                groupsCboItems = Nothing
                _selGroupKey = ""
                _selSubGroupKey = ""
            Else
                ' The keys are taken from the combo selection before FillComboBoxes replaces or
                ' refreshes the lists.
                _selGroupKey = If(Group Is Nothing, "", Group.Key)
                _selSubGroupKey = If(SubGroup Is Nothing, "", SubGroup.Key)
            End If
            FillComboBoxes()
        End Set
    End Property

    <Category("Data"), DefaultValue(GetType(OverTakeOptions)), Browsable(False), Bindable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property OverTakeOptions() As OverTakeOptions
        Get
            ' While the binding source still holds the Type placeholder, the getter reports no
            ' options.
            If Not TypeOf OverTakeOptionsBindingSource.DataSource Is OverTakeOptions Then Return Nothing
            Return OverTakeOptionsBindingSource.DataSource
        End Get
        Set(value As OverTakeOptions)
            ' Nothing resets the source to the typed placeholder, and the embedded control is
            ' still cleared further down.
            If value Is Nothing Then
                OverTakeOptionsBindingSource.DataSource = GetType(OverTakeOptions)
            Else
                ' Without an application no key can be checked, so both keys are blanked. With
                ' one, a non-blank key that FindByKey cannot resolve becomes "". For example,
                ' GroupKey "A7" with no matching group ends up "", while a whitespace-only key is
                ' left as it is.
                If Application Is Nothing Then
                    value.GroupKey = ""
                    value.SubGroupKey = ""
                Else
                    If Not String.IsNullOrWhiteSpace(value.GroupKey) AndAlso Application.Groups.FindByKey(value.GroupKey) Is Nothing Then value.GroupKey = ""
                    If Not String.IsNullOrWhiteSpace(value.SubGroupKey) AndAlso Application.Groups.FindByKey(value.SubGroupKey) Is Nothing Then value.SubGroupKey = ""
                End If
                OverTakeOptionsBindingSource.DataSource = value
            End If
            ' Reached for both Nothing and a real value, so the embedded control always shows the
            ' same object as this control.
            ControlOverTakeOptions1.OverTakeOptions = value
        End Set
    End Property

    <Browsable(True), Bindable(True), DefaultValue(True)>
    Public Property GroupsEnabled() As Boolean
        Get
            Return grpDefinitionAssetGroup.Enabled
        End Get
        Set(value As Boolean)
            grpDefinitionAssetGroup.Enabled = value
        End Set
    End Property
#End Region

#Region " Private Properties "

    ''' <summary>
    ''' Returns Nothing whenever the selected value is not a Group, for example when nothing is
    ''' selected.
    ''' </summary>
    Private ReadOnly Property Group() As Columna.Api.Group
        Get
            Return TryCast(cboAssetGroup.SelectedValue, Columna.Api.Group)
        End Get
    End Property

    Private ReadOnly Property SubGroup() As Columna.Api.Group
        Get
            Return TryCast(cboAssetSubGroup.SelectedValue, Columna.Api.Group)
        End Get
    End Property

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' With no application, a one-entry "&lt;Keine&gt;" list whose sublist is also one
    ''' "&lt;Keine&gt;" entry is installed, and only once, because it is skipped when a CboItems is
    ''' already bound. With an application, a second BindingSource is chained to the first on its
    ''' "SubGroups" member, so the subgroup list follows the current root group.
    ''' </summary>
    Friend Sub FillComboBoxes()
        If _app Is Nothing Then
            If Not TypeOf GroupsBindingSource.DataSource Is CboItems Then
                Dim ls = New CboItems()
                ls.Add(New CboItem(Nothing, "<Keine>"))
                Dim grps = New CboItems()
                grps.Add(New CboItem(Nothing, "<Keine>", ls))
                GroupsBindingSource.DataSource = grps
            End If
            Return
        End If
        If groupsCboItems Is Nothing Then
            Dim grpBs = New BindingSource(_app.RootGroups, Nothing)
            Dim subsBs = New BindingSource(grpBs, "SubGroups")
            groupsCboItems = New CboItems(grpBs, subsBs, Nothing, "<Keine>")
            GroupsBindingSource.DataSource = groupsCboItems
        Else
            groupsCboItems.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' A committed group change drops any subgroup choice, including the one stored in
    ''' OverTakeOptions, so a subgroup from the previous group is not kept.
    ''' </summary>
    Private Sub cboAssetGroup_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboAssetGroup.SelectionChangeCommitted
        _selGroupKey = If(Group Is Nothing, "", Group.Key)
        _selSubGroupKey = ""
        If OverTakeOptions IsNot Nothing Then
            OverTakeOptions.SubGroupKey = ""
            OverTakeOptions.SubGroup = Nothing
        End If
    End Sub

    Private Sub cboAssetSubGroup_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboAssetSubGroup.SelectionChangeCommitted
        _selSubGroupKey = If(SubGroup Is Nothing, "", SubGroup.Key)
    End Sub

#End Region

#Region " COM Registration "

    'This function is called when the control is registered for COM use.  Use
    'it to add any custom initialization code, such as adding Registry keys.
    <EditorBrowsable(EditorBrowsableState.Never), ComRegisterFunction()>
    Private Shared Sub Register(ByVal t As Type)
        ' The toolbox bitmap resource id is passed as text.
        ComRegistration.RegisterControl(t, BitmapId.ToString)
    End Sub

    'This function is called when the control is unregistered for COM use.  Use
    'it to reverse any custom un-initialization Add any custom initialization code, such as
    'adding Registry keys.
    <EditorBrowsable(EditorBrowsableState.Never), ComUnregisterFunction()>
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

    'This function is used to generate a .RegFile.
    <EditorBrowsable(EditorBrowsableState.Never), ComRegFileGenFunction()>
    Private Shared Function RegFileGen(ByVal t As Type, ByVal customCodeBasePath As String) As String
        Return ComRegistration.RegFileGenControl(t, customCodeBasePath, BitmapId.ToString)
    End Function

#End Region

#Region " IInteropUserControl Implementation "

    Private Sub InteropUserControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub
    Private Sub InteropUserControl_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

    ''' <summary>
    ''' Redeclared with Shadows so it belongs to this class and appears on its COM interface; it
    ''' only forwards to the base.
    ''' </summary>
    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
        End Set
    End Property

    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' COM hosts exchange colours as OLE colour integers, so values are converted in both
    ''' directions.
    ''' </summary>
    Public Property ForegroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal Value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    Public Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal Value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns Nothing. A non-null value shows a message box, and the base image
    ''' is cleared in either case.
    ''' </summary>
    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As System.Drawing.Image)
            If Not value Is Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", vbInformation Or vbOKOnly)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    Private Sub UserControl_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    <System.Security.Permissions.SecurityPermissionAttribute(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As Message)
        'Need to handle WM_SETFOCUS.  This will be sent to the container if the focus was set to the control using the Form.ActiveControl property.
        'WM_ACTIVATE with a low-word of either WA_ACTIVE or WA_CLICKACTIVE will be sent by another control in the container if that control is clicked.
        Select Case m.Msg
            ' Focus set from the container arrives as WM_SETFOCUS, which is turned into the Enter
            ' event.
            Case ActiveXControlHelpers.WM_SETFOCUS
                OnEnter(New EventArgs)
            Case ActiveXControlHelpers.WM_PARENTNOTIFY
                ' A left or right mouse-down on a child reaches this control as a parent
                ' notification, and it raises Enter only when focus is not already inside the
                ' control.
                If (m.WParam.ToInt32 = ActiveXControlHelpers.WM_LBUTTONDOWN OrElse m.WParam.ToInt32 = ActiveXControlHelpers.WM_RBUTTONDOWN) Then
                    If Not ContainsFocus() Then OnEnter(New EventArgs)
                End If
            Case ActiveXControlHelpers.WM_DESTROY
                ' When the host destroys the window, the control disposes itself. This is skipped
                ' during handle recreation and when disposal is already under way, to avoid
                ' disposing twice or disposing a live control.
                If Not IsDisposed AndAlso Not Disposing AndAlso Not RecreatingHandle Then Dispose()
        End Select

        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Each added child is wired to ValidationHandler, so focus leaving through any child runs the
    ''' leave and validation sequence.
    ''' </summary>
    Private Sub InteropUserControl_ControlAdded(sender As Object, e As ControlEventArgs) Handles Me.ControlAdded
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    ''' <summary>
    ''' Acts only once focus has left the whole control. It raises Leave, then Validating if
    ''' CausesValidation is set. A cancelled Validating returns focus to ActiveControl; otherwise
    ''' Validated follows.
    ''' </summary>
    Friend Sub ValidationHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not ContainsFocus() Then
            OnLeave(e)

            If Not CausesValidation Then Return
            Dim valEvent As New System.ComponentModel.CancelEventArgs

            ' Fire Validating and Validated events when the control loses focus.
            OnValidating(valEvent)
            If valEvent.Cancel AndAlso ActiveControl IsNot Nothing Then
                ActiveControl.Focus()
            Else
                OnValidated(e)
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
