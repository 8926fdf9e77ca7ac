Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.Integration
Imports Ixtelix.Columna.Api
Imports Ixtelix.Columna.Api.UI
Imports Ixtelix.Utilities

''' <summary>
''' The three GUIDs here must stay identical to ClassId, InterfaceId and EventsId below, or COM
''' clients bound to the published ids will stop finding the class, its interface or its events.
''' </summary>
<ComClass("5D12BAC1-B456-4693-9E7B-398A98EF9FAA", "7E99ACDD-C9DB-4C3B-B2DA-464AA925F6AA", "D9D60E4C-A429-47A3-B479-6BF357BD091B"), ProgId("Columna.BookingWrapperCtrl")> _
Public Class BookingWrapperCtrl
#Region "ControlId"

    ' This is the class id.  We must define this explicitly because Visual Basic
    ' will auto-generate new GUIDs when the ComClassAttribute is set to ComClassType.Guid with 
    ' either a null value or no value.  Also, we will promote this value to the public part of the 
    ' class so that it can be used from user code.
    Public Const ClassId As String = "5D12BAC1-B456-4693-9E7B-398A98EF9FAA"

    ' This is the user control wrapper interface id.  We need to define it 
    ' explicitly so that our Automation alias is exposed from the ComClassAttribute.
    ' We'll also promote this value to the public part of the
    ' class so that it can be used from user code.
    Public Const InterfaceId As String = "7E99ACDD-C9DB-4C3B-B2DA-464AA925F6AA"

    ' This is the user control events id.  We must define this explicitly
    ' so that our Automation alias is exposed from the ComClassAttribute.
    ' We'll also promote this value to the public part of the
    ' class so that it can be used from user code.
    Public Const EventsId As String = "D9D60E4C-A429-47A3-B479-6BF357BD091B"

    ''' <summary>
    ''' Register and RegFileGen both pass this id as a string, so registry entries and generated
    ''' .reg files always name the same bitmap.
    ''' </summary>
    Private Const BitmapId As Integer = 102

#End Region

#Region "COM Registration"

    ' This function is called when the assembly is registered for COM Interop.
    <ComRegisterFunction(), EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t, BitmapId.ToString())
    End Sub

    ' This function is called when the assembly is unregistered.
    <ComUnregisterFunction(), EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

    <ComRegFileGenFunctionAttribute(), EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Function RegFileGen(ByVal t As Type, ByVal customCodeBasePath As String) As String
        Return ComRegistration.RegFileGenControl(t, customCodeBasePath, BitmapId.ToString())
    End Function

#End Region

    Dim BookingControl As BookingControl
    Private WithEvents bookingViewModel As UI.BookingViewModel


#Region " UserControl Implementation "

    ' User control constructor
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' This call is required by the ActiveX Control Interop Tool.  If you have 
        ' additional code in the original constructor, it must follow this call.
        Me.OnCreateControl()

    End Sub

    ' This is the COM method that will be called by the client and must
    ' delegate to your user control.
    Public Sub InitBookingControl(ByVal app As Object, ByVal assetKey As String)

        ' Only the first call builds the view, so later calls with a different application or
        ' asset key leave the first asset showing.
        If BookingControl Is Nothing Then
            BookingControl = New BookingControl

            ' Layout stays suspended while the WPF child is attached, and ResumeLayout(False) does
            ' not force an immediate layout pass.
            Me.SuspendLayout()
            Me.ElementHost1.Child = BookingControl
            Me.ResumeLayout(False)

            ' The host's object must convert to Api.Application; any other object makes this
            ' assignment throw before a view model exists.
            Dim myapp As Api.Application = app
            bookingViewModel = New UI.BookingViewModel(myApp, myApp.Assets.FindByKey(assetKey))

            ' The view model is created before it becomes the DataContext, so the view binds to a
            ' model that already holds the asset.
            BookingControl.DataContext = bookingViewModel
            BookingControl.UpdateLayout()
        End If
    End Sub

    ' This is the COM method that will be called at runtime by the ActiveX 
    ' Control Interop Tool to size the user control.
    Public Sub PBResize(ByVal newWidth As Long, ByVal newHeight As Long)
        ' The host passes Long values, and anything outside the Integer range throws an
        ' OverflowException when assigned to Width or Height.
        Me.Width = newWidth
        ElementHost1.Width = newWidth
        Me.Height = newHeight
        ElementHost1.Height = newHeight
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' View model clicks are raised again as COM events, because the host cannot subscribe to the
    ''' view model directly.
    ''' </summary>
    Private Sub bookingViewModel_TakeFromAccountingClick() Handles bookingViewModel.TakeFromAccountingClick
        OnTakeFromAccountingClick()
    End Sub

    Private Sub bookingViewModel_CloseWindowClick() Handles bookingViewModel.CloseWindowClick
        OnCloseWindowClick()
    End Sub

#End Region

#Region " Overrides UserControl "

    Public Shadows Event Click()
    Public Event DblClick()

    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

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
    Public Shadows Property ForegroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal Color As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(Color)
        End Set
    End Property
    Public Shadows Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal Color As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(Color)
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns Nothing and the setter always clears the image, so no background
    ''' image is ever kept.
    ''' </summary>
    Public Overrides Property BackgroundImage() As Image
        Get
            Return Nothing
        End Get
        Set(ByVal value As Image)
            If value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    <System.Security.Permissions.SecurityPermissionAttribute(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' WM_SETFOCUS raises Enter here because the host's focus handling does not raise it for
        ' this control.
        If m.Msg = ActiveXControlHelpers.WM_SETFOCUS Then
            ' Raise the AxOnEnter event manually.
            MyBase.OnEnter(New System.EventArgs)

        ElseIf m.Msg = ActiveXControlHelpers.WM_PARENTNOTIFY AndAlso (m.WParam.ToInt32 = ActiveXControlHelpers.WM_LBUTTONDOWN OrElse m.WParam.ToInt32 = ActiveXControlHelpers.WM_RBUTTONDOWN) Then
            ' Raise the AxOnEnter event manually.
            If Me.ContainsFocus Then
            Else
                MyBase.OnEnter(New System.EventArgs)
            End If

        ElseIf m.Msg = ActiveXControlHelpers.WM_DESTROY Then
            If Not Me.IsDisposed AndAlso Not Me.Disposing AndAlso Not Me.RecreatingHandle Then
                MyBase.Dispose()
            End If
        End If

        MyBase.WndProc(m)
    End Sub

    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles MyBase.ControlAdded
        ActiveXControlHelpers.WireUpHandlers(e.Control, New System.EventHandler(AddressOf ValidationHandler))
    End Sub

    ''' <summary>
    ''' Every child added to this control calls this handler. It does nothing while focus stays
    ''' inside this control.
    ''' </summary>
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As EventArgs)
        If Me.ContainsFocus = True Then
            Return
        End If

        Me.OnLeave(e)

        ' Perform data validation.
        If Me.CausesValidation Then
            Dim cea As New CancelEventArgs

            OnValidating(cea)
            ' A cancelled validation sends focus back to the inner control and skips OnValidated.
            If cea.Cancel = True AndAlso Not Me.ActiveControl Is Nothing Then
                ' If the focus is still set to a control inside this control,
                ' set the focus back to this control.
                Me.ActiveControl.Focus()
                Return
            Else
                OnValidated(e)
            End If
        End If
    End Sub

    Public Event TakeFromAccountingClick()
    Public Sub OnTakeFromAccountingClick()
        RaiseEvent TakeFromAccountingClick()
    End Sub
    Public Event CloseWindowClick()
    Public Sub OnCloseWindowClick()
        RaiseEvent CloseWindowClick()
    End Sub

#End Region

End Class
