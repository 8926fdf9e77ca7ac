Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.Columna.Api
Imports Ixtelix.Utilities

''' <summary>
''' The three GUIDs here must stay identical to ClassId, InterfaceId and EventsId below, and in the
''' same order.
''' </summary>
<ComVisible(True),
 ComClass("1D4C76D2-81D4-45F7-8137-9C9056BF84DF", "AB254CB6-40A0-4A2B-B4B0-A3B4A31A9BB0", "9D6A0219-FE72-41BE-80FD-A42F2EFBB8ED"),
 ProgId("Columna.FileViewerWrapperCtrl")>
Public Class FileViewerWrapperCtrl

    ''' <summary>
    ''' COM events here carry no arguments, so hosts get only the notification.
    ''' </summary>
    Public Delegate Sub ClickEventHandler()
    Public Delegate Sub DblClickEventHandler()
    Public Delegate Sub SavedEventHandler()

    Shared Sub New()
        ' This is registered once, before the first InitializeComponent, so the handler is already
        ' in place when the viewer and ElementHost types first load.
        AddHandler System.AppDomain.CurrentDomain.AssemblyResolve, AddressOf Resolver.ResolveEventHandler
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        AddHandler FileViewerControl1.Saved, AddressOf OnSaved
        OnCreateControl()
    End Sub

    Public Const ClassId As String = "1D4C76D2-81D4-45F7-8137-9C9056BF84DF"
    Public Const InterfaceId As String = "AB254CB6-40A0-4A2B-B4B0-A3B4A31A9BB0"
    Public Const EventsId As String = "9D6A0219-FE72-41BE-80FD-A42F2EFBB8ED"

    ''' <summary>
    ''' Register and RegFileGen both take this one value, so the registry and the generated
    ''' .RGS/.REG content agree.
    ''' </summary>
    Private Const BitmapId As Integer = 101

    <Browsable(False)>
    <Bindable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property Application As Api.Application
        Get
            ' Application and AssetId go through FileViewerControl1, while HasChanges and Save go
            ' through ElementHost1.Child. These are the same object only while InitializeComponent
            ' assigns Child = FileViewerControl1.
            Return FileViewerControl1.Application
        End Get
        Set(ByVal value As Api.Application)
            Me.FileViewerControl1.Application = value
        End Set
    End Property

    <Browsable(False)>
    <Bindable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads Property AssetId As Integer
        Get
            Return Me.FileViewerControl1.AssetId
        End Get
        Set(ByVal value As Integer)
            Me.FileViewerControl1.AssetId = value
        End Set
    End Property

    <Browsable(False)>
    <Bindable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property HasChanges As Boolean
        Get
            ' This depends on ElementHost1.Child remaining a FileViewerPanel. Any other type
            ' throws InvalidCastException, and Nothing throws NullReferenceException.
            Return CType(ElementHost1.Child, FileViewerPanel).HasChanges
        End Get
    End Property

    Private Sub FileViewerWrapperCtrl_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        PBResize(Me.Width, Me.Height)
    End Sub

    Public Event Saved As SavedEventHandler
    Protected Sub OnSaved()
        RaiseEvent Saved()
    End Sub

    ''' <summary>
    ''' Setting Me.Width and Me.Height raises Resize, which calls back into this method with the
    ''' current size. This stops because assigning an unchanged size raises no further Resize. The
    ''' Long arguments are narrowed to Integer.
    ''' </summary>
    Public Sub PBResize(newWidth As Long, newHeight As Long)
        Me.Width = newWidth
        ElementHost1.Width = newWidth
        Me.Height = newHeight
        ElementHost1.Height = newHeight
        Refresh()
    End Sub

    Public Sub Save()
        CType(ElementHost1.Child, FileViewerPanel).Save()
    End Sub

    Public Sub MinSize(newWidth As Long, newHeight As Long)
        Me.MinimumSize = New System.Drawing.Size(newWidth, newHeight)
        ' The wrapper and its host share the same minimum, so the host cannot shrink below the
        ' wrapper's limit.
        ElementHost1.MinimumSize = New System.Drawing.Size(newWidth, newHeight)
    End Sub

    ''' <summary>
    ''' Called when this class type is registered for COM use (via Regasm).
    ''' </summary>
    ''' <param name="t">Registered type.</param>
    ''' <remarks>
    ''' This is where custom CLSID, toolbox, bitmap registration, etc. should be added, 
    ''' as needed, for stand-alone controls.
    '''
    ''' If you need to customize the ProgId, then you MUST also modify the 
    ''' "[assembly: ProgId( ... )]" attribute applied to the exported class type.
    ''' </remarks>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <ComRegisterFunction>
    Private Shared Sub Register(t As Type)
        ComRegistration.RegisterControl(t, BitmapId.ToString())
    End Sub

    ''' <summary>
    ''' Called when this class type is unregistered for COM use (via Regasm).
    ''' </summary>
    ''' <param name="t">Unregistered type.</param>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <ComUnregisterFunction>
    Private Shared Sub Unregister(t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

    ''' <summary>
    ''' Generates the content for the .RGS file and (if applicable) the .REG file.
    ''' If you need to customize the ProgId, then you MUST also modify the 
    ''' "[assembly: ProgId( ... )]" attribute applied to the exported class type.
    ''' </summary>
    ''' <param name="t">Type for which we'd like to generate content.</param>
    ''' <param name="customCodeBasePath">User-specified path that should override the "CodeBase" value.</param>
    ''' <returns>The system-generated or custom-generated string to form the .RGS or .REG file contents.</returns>
    <EditorBrowsable(EditorBrowsableState.Never)>
    <ComRegFileGenFunction()>
    Private Shared Function RegFileGen(t As Type, customCodeBasePath As String) As String
        Return ComRegistration.RegFileGenControl(t, customCodeBasePath, BitmapId.ToString())
    End Function

    'Events
    Public Event Click As ClickEventHandler
    Public Event DblClick As DblClickEventHandler

    Private Sub InteropUserControl_Click(sender As Object, e As EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub


    Public Overloads Property Visible As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    Public Overloads Property Enabled As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' This exposes ForeColor to COM as an Integer OLE color, converted in both directions by the
    ''' helpers.
    ''' </summary>
    Public Overloads Property ForegroundColor As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Overloads Property BackgroundColor As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' Just adding the Browsable attribute to the inherited property won't change the visual designer,
    ''' so instead we need to override the property and add the Browsable attribute. This will hide
    ''' the property when used within the PropertyGrid.
    ''' </summary>
    <Browsable(False)>
    <Bindable(False)>
    Public Overrides Property BackgroundImage As Image
        Get
            ' This always returns Nothing. The setter clears any image and shows a message box
            ' when a non-null value is given.
            Return Nothing
        End Get
        Set(value As Image)
            If value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information, Nothing)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    ' Often when you have the Win32 window hosting a com user control, you will use the Tab key to traverse
    ' through the controls in the form. By default the User Control will receive the focus even if one of its
    ' children is the intended recipient. This will explicitly give the focus to the child control that should 
    ' have focus.
    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = ActiveXControlHelpers.WM_SETFOCUS Then
            Me.OnEnter(New System.EventArgs())
        ElseIf m.Msg = ActiveXControlHelpers.WM_PARENTNOTIFY AndAlso (m.WParam.ToInt32() = ActiveXControlHelpers.WM_LBUTTONDOWN OrElse m.WParam.ToInt32() = ActiveXControlHelpers.WM_RBUTTONDOWN) Then
            If Not Me.ContainsFocus Then
                Me.OnEnter(New System.EventArgs())
            End If
        ElseIf m.Msg = ActiveXControlHelpers.WM_DESTROY Then
            ' The guard stops this from disposing a second time when WM_DESTROY arrives during or
            ' after disposal.
            If Not Me.IsDisposed AndAlso Not Me.Disposing AndAlso Not Me.RecreatingHandle Then
                MyBase.Dispose()
            End If
        End If

        MyBase.WndProc(m)
    End Sub

    ' Wire up validation events for newly added controls
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    Friend Sub ValidationHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Leave and validation run only once focus has moved outside this control.
        If Not Me.ContainsFocus Then
            Me.OnLeave(e)

            If Me.CausesValidation Then
                Dim cancelEventArgs As New System.ComponentModel.CancelEventArgs()
                Me.OnValidating(cancelEventArgs)
                ' A cancelled validation returns focus to ActiveControl and skips Validated. If
                ' ActiveControl is Nothing, Validated is still raised.
                If cancelEventArgs.Cancel AndAlso Me.ActiveControl IsNot Nothing Then
                    Me.ActiveControl.Focus()
                    Exit Sub
                End If

                Me.OnValidated(e)
            End If
        End If
    End Sub

End Class
