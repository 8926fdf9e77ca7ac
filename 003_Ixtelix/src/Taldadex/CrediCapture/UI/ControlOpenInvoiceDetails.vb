Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports Ixtelix.Utilities
Imports Ixtelix.Columna
Imports System.ComponentModel

Namespace Taldadex.CrediCapture.UI
<ComClass(ControlOpenInvoiceDetails.ClassId, ControlOpenInvoiceDetails.InterfaceId, ControlOpenInvoiceDetails.EventsId)>
<ComVisible(True)>
<ProgId("Taldadex.ControlOpenInvoiceDetails")>
<DefaultBindingProperty("OpenInvoice")>
Partial Public Class ControlOpenInvoiceDetails
    Inherits UserControl
    ''' <summary>
    ''' These three GUIDs fix the control's COM identity in ComClass. Changing any of them produces
    ''' a new identity, so hosts registered against the old values no longer resolve it.
    ''' </summary>
    Public Const ClassId As String = "ca6936bd-1720-43c9-8da9-93be8d1c2da1"
    Public Const InterfaceId As String = "523a844f-90c4-4dc2-837d-ae7a2d01ac2d"
    Public Const EventsId As String = "679a39cb-eead-4dec-82f0-bc0de31ef556"
    ''' <summary>
    ''' Passed as text to the register and .reg generation helpers, so both write the same value for
    ''' the control.
    ''' </summary>
    Private Const BitmapId As Integer = 101

    ''' <summary>
    ''' Parameterless delegates let COM event sinks receive Click and DblClick without .NET
    ''' EventArgs. Shadows hides the inherited Click event of the same name.
    ''' </summary>
    Public Delegate Sub ClickEventHandler()
    Public Shadows Event Click As ClickEventHandler

    Public Delegate Sub DblClickEventHandler()
    Public Event DblClick As DblClickEventHandler


    Public Sub New()
        MyBase.New()

        InitializeComponent()
        'Make sure that we set up the class on "CreateControl"
        OnCreateControl()
    End Sub

    <Category("Data"),
     DefaultValue(GetType(Api.OpenInvoice)),
     Browsable(False),
     Bindable(True),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property OpenInvoice() As Api.OpenInvoice
        Get
            Dim result As Api.OpenInvoice
            ' Both an empty source and the Type placeholder written by the setter read back as
            ' Nothing.
            If OpenInvoiceBindingSource.DataSource Is Nothing Then
                result = Nothing
            ElseIf Not TypeOf OpenInvoiceBindingSource.DataSource Is Api.OpenInvoice Then
                result = Nothing
            Else
                result = DirectCast(OpenInvoiceBindingSource.DataSource, Api.OpenInvoice)
            End If
            Return result
        End Get
        Set(ByVal Value As Api.OpenInvoice)
            If Value Is Nothing Then
                ' Assigning Nothing stores the OpenInvoice type instead of clearing the source.
                ' The BindingSource keeps the OpenInvoice schema, so bound controls keep their
                ' bindings and simply show no record.
                OpenInvoiceBindingSource.DataSource = GetType(Api.OpenInvoice)
                Return
            End If
            OpenInvoiceBindingSource.DataSource = Value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Never)>
    <ComRegisterFunction()>
    Private Shared Sub Register(ByVal t As System.Type)
        ' Receives the type being registered and hands it to the helper with the bitmap id.
        ComRegistration.RegisterControl(t, BitmapId.ToString())
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never)>
    <ComUnregisterFunction()>
    Private Shared Sub Unregister(ByVal t As System.Type)
        ComRegistration.UnregisterControl(t)
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never)>
    <ComRegFileGenFunction()>
    Private Shared Function RegFileGen(ByVal t As Type, ByVal customCodeBasePath As String) As String
        Return ComRegistration.RegFileGenControl(t, customCodeBasePath, BitmapId.ToString())
    End Function

    ''' <summary>
    ''' Forwards the base Click to the parameterless COM event; DoubleClick below is forwarded the
    ''' same way.
    ''' </summary>
    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

    ''' <summary>
    ''' Visible and Enabled are redeclared here only to pass through to the base, which places them
    ''' among this class's own public members for the COM interface.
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

    Public Property ForegroundColor() As Integer
        Get
            ' Color cannot cross COM, so colours are exchanged as OLE colour integers converted by
            ' ActiveXControlHelpers in each direction.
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

    Public Overrides Property BackgroundImage() As Image
        Get
            ' Reads always return Nothing, and the setter always clears the base image.
            Return Nothing
        End Get
        Set(ByVal Value As Image)
            If Value IsNot Nothing Then
                ' Any non-null image triggers the information box before the image is discarded.
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    Private Sub UserControl_LostFocus(ByVal sender As System.Object,
                                        ByVal e As System.EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    ''' <summary>
    ''' Special handling for the WM_SETFOCUS, WM_PARENTNOTIFY and WM_DESTROY messages
    ''' </summary>
    <SecurityPermission(SecurityAction.LinkDemand,
                        Flags:=SecurityPermissionFlag.UnmanagedCode)>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_DESTROY As Integer = &H2
        Const WM_SETFOCUS As Integer = &H7
        Const WM_PARENTNOTIFY As Integer = &H210
        Const WM_LBUTTONDOWN As Integer = &H201
        Const WM_RBUTTONDOWN As Integer = &H204

        ' Focus arriving from the host is turned into an Enter event.
        If m.Msg = WM_SETFOCUS Then
            OnEnter(New EventArgs())
        ElseIf m.Msg = WM_PARENTNOTIFY AndAlso (m.WParam.ToInt32() = WM_LBUTTONDOWN OrElse m.WParam.ToInt32() = WM_RBUTTONDOWN) Then
            ' A mouse click on a child window moves the focus into this control
            If Not ContainsFocus Then
                ' Guarded so that a click moving between children already inside the control
                ' raises Enter only once.
                OnEnter(New EventArgs())
            End If
        ElseIf m.Msg = WM_DESTROY Then
            ' Make sure the control is disposed when the host destroys its window
            If Not IsDisposed AndAlso Not Disposing AndAlso Not RecreatingHandle Then
                MyBase.Dispose()
            End If
        End If
        ' Every message, including the handled ones, still reaches the base procedure.
        MyBase.WndProc(m)
    End Sub

    Private Sub InteropUserControl_ControlAdded(
        ByVal sender As System.Object,
        ByVal e As System.Windows.Forms.ControlEventArgs
    ) Handles Me.ControlAdded
        ' Each directly added child gets its handlers wired to ValidationHandler.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    Friend Sub ValidationHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Runs only once focus has left the whole control; moving between its children does
        ' nothing. Leave is raised first, then Validating if CausesValidation is set. A cancel
        ' sends focus back to the active child, otherwise Validated follows with the original
        ' event args.
        If Not ContainsFocus Then
            OnLeave(e)
            If CausesValidation Then
                Dim args As New CancelEventArgs()
                OnValidating(args)
                If args.Cancel AndAlso Me.ActiveControl IsNot Nothing Then
                    ActiveControl.Focus()
                Else
                    OnValidated(e)
                End If
            End If
        End If
    End Sub
End Class
End Namespace
