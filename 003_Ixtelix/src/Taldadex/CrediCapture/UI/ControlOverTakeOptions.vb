' Wraps an OverTakeOptions object in a Windows Forms user control that can also be hosted as an
' ActiveX control through COM. The bound object lives in OverTakeOptionsBindingSource, which the
' designer-built child controls presumably bind to. The shared registration functions hand the
' type and a resource id to ComRegistration when the assembly is registered or unregistered. The
' remaining members re-declare base properties and events and relay window messages so that focus,
' Enter/Leave and validation behave for a COM host as they would in a normal form.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.Utilities

Namespace Taldadex.CrediCapture.UI
    <ComVisible(True)>
    <ComClass(ControlOverTakeOptions.ClassId, ControlOverTakeOptions.InterfaceId, ControlOverTakeOptions.EventsId)>
    <ProgId("Taldadex.CtrlOverTakeOptions")>
    <DefaultBindingProperty(NameOf(OverTakeOptions))>
    Partial Public Class ControlOverTakeOptions

        Public Const ClassId As String = "bb4df61f-be7d-422e-8509-7e9fa6b774b7"
        Public Const InterfaceId As String = "e1c81a47-ea31-40ee-9d8f-2cb295e56aab"
        Public Const EventsId As String = "b3cf7635-9fd9-43a4-aa71-575e27b4bfdd"

        ''' <summary>
        ''' Passed as a string to every ComRegistration call, so registration and .reg generation
        ''' use the same value.
        ''' </summary>
        Private Const BitmapId As Int32 = 101

        Public Sub New()

            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            OnCreateControl()
        End Sub

        <Bindable(True)>
        <Browsable(False)>
        <Category("Data")>
        <DefaultValue(GetType(OverTakeOptions))>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OverTakeOptions As OverTakeOptions
            Get
                ' The type test is needed because DataSource holds a Type rather than an instance
                ' after Nothing is assigned.
                If TypeOf OverTakeOptionsBindingSource.DataSource Is OverTakeOptions Then
                    Return DirectCast(OverTakeOptionsBindingSource.DataSource, OverTakeOptions)
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As OverTakeOptions)
                ' Ensure we get Nothing, not a null propertynot set exception
                If value Is Nothing Then
                    ' Assigning the Type keeps the binding source's schema, so bound controls keep
                    ' their bindings with no object present; the getter then returns Nothing.
                    OverTakeOptionsBindingSource.DataSource = GetType(OverTakeOptions)
                Else
                    OverTakeOptionsBindingSource.DataSource = value
                End If
            End Set
        End Property

#Region "ComRegisterFunction"
        <EditorBrowsable(EditorBrowsableState.Never)>
        <ComRegisterFunction>
        Private Shared Sub Register(ByVal t As Type)
            ' Called by COM registration tooling when the assembly is registered.
            ComRegistration.RegisterControl(t, BitmapId.ToString())
        End Sub

        <EditorBrowsable(EditorBrowsableState.Never)>
        <ComUnregisterFunction>
        Private Shared Sub Unregister(ByVal t As Type)
            ComRegistration.UnregisterControl(t)
        End Sub

        <EditorBrowsable(EditorBrowsableState.Never)>
        <ComRegFileGenFunction>
        Private Shared Function RegFileGen(ByVal t As Type, ByVal customCodeBasePath As String) As String
            Return ComRegistration.RegFileGenControl(t, customCodeBasePath, BitmapId.ToString())
        End Function
#End Region

#Region "ActiveX specifics"
#Region "Events"
        ''' <summary>
        ''' Parameterless events so the COM events interface can expose them; the handlers below
        ''' re-raise the base Click and DoubleClick.
        ''' </summary>
        Public Event Click()
        Public Event DblClick()

        Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
            RaiseEvent Click()
        End Sub

        Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
            RaiseEvent DblClick()
        End Sub
#End Region

        ''' <summary>
        ''' Re-declared here so the ComClass-generated interface includes it; the value still passes
        ''' straight through to the base control.
        ''' </summary>
        Public Shadows Property Visible() As Boolean
            Get
                Return MyBase.Visible
            End Get
            Set(ByVal value As Boolean)
                MyBase.Visible = value
            End Set
        End Property

        Public Shadows Property Enabled() As Boolean
            Get
                Return MyBase.Enabled
            End Get
            Set(ByVal value As Boolean)
                MyBase.Enabled = value
            End Set
        End Property

        ''' <summary>
        ''' COM hosts exchange colors as OLE color integers, so ActiveXControlHelpers converts in
        ''' both directions; BackgroundColor below does the same for BackColor.
        ''' </summary>
        Public Property ForegroundColor() As Int32
            Get
                Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
            End Get
            Set(ByVal value As Int32)
                MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
            End Set
        End Property

        Public Property BackgroundColor() As Int32
            Get
                Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
            End Get
            Set(ByVal value As Int32)
                MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
            End Set
        End Property

        Public Overrides Property BackgroundImage As Drawing.Image
            Get
                Return Nothing
            End Get
            Set(ByVal value As Drawing.Image)
                ' A non-Nothing image shows a message box, and the base image is cleared in every
                ' case, so the getter always returns Nothing.
                If value IsNot Nothing Then MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
                MyBase.BackgroundImage = Nothing
            End Set
        End Property

        Public Overrides Sub Refresh()
            MyBase.Refresh()
        End Sub

        Private Sub UserControl_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
            ActiveXControlHelpers.HandleFocus(Me)
        End Sub

        <System.Security.Permissions.SecurityPermissionAttribute(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)>
        Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
            ' Listen for operating system messages.
            Select Case m.Msg
                ' A COM host does not raise Enter by itself, so gaining focus triggers it here.
                Case ActiveXControlHelpers.WM_SETFOCUS
                    Me.OnEnter(New EventArgs())
                ' A mouse-button press on a child control reaches the parent as this notification;
                ' Enter is raised only if focus was not already inside, so it fires once per
                ' entry.
                Case ActiveXControlHelpers.WM_PARENTNOTIFY
                    If (m.WParam.ToInt32() = ActiveXControlHelpers.WM_LBUTTONDOWN) OrElse (m.WParam.ToInt32() = ActiveXControlHelpers.WM_RBUTTONDOWN) Then
                        If Not ContainsFocus Then
                            Me.OnEnter(New EventArgs())
                        End If
                    End If
                Case ActiveXControlHelpers.WM_DESTROY
                    ' Disposing when the window goes away, except during handle recreation, where
                    ' the handle is rebuilt and the control must stay alive.
                    If Not Me.IsDisposed AndAlso Not Me.Disposing AndAlso Not Me.RecreatingHandle Then
                        Me.Dispose()
                    End If
            End Select
            ' Every message still reaches the base procedure after the extra handling.
            MyBase.WndProc(m)
        End Sub

        Private Sub InteropUserControl_ControlAdded(sender As Object, e As ControlEventArgs) Handles Me.ControlAdded
            ' Each added child gets ValidationHandler attached, so leaving any child can start the
            ' control's own Leave and validation.
            ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf Me.ValidationHandler)
        End Sub

        Friend Sub ValidationHandler(sender As Object, e As EventArgs)
            ' Runs only once focus has left the whole control, not when it moves between children.
            If Not ContainsFocus Then
                Me.OnLeave(e)

                If Me.CausesValidation Then
                    Dim args As New CancelEventArgs()
                    Me.OnValidating(args)

                    ' A cancelled Validating puts focus back on the active child and skips
                    ' Validated, mirroring normal form validation.
                    If (args.Cancel AndAlso Me.ActiveControl IsNot Nothing) Then
                        Me.ActiveControl.Focus()
                        Return
                    End If

                    Me.OnValidated(e)
                End If
            End If
        End Sub

#End Region
    End Class
End Namespace
