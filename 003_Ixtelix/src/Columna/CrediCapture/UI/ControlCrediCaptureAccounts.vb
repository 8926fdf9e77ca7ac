' A COM-visible Windows Forms user control that lets a user pick accounts from a filtered pool
' list and copy them into a separate capture-account collection, or remove them again, saving
' after each change. Two bound properties feed two binding sources behind two grids. The add and
' remove buttons read the Id in the first cell of each selected row and look it up in those
' collections, so both properties must be set before the buttons are used. The rest adapts the
' control for ActiveX hosts through registration hooks, re-raised Click and DblClick events, OLE
' color properties, and window-message handling that simulates focus, leave and validation events.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Ixtelix.Columna.Api
Imports Ixtelix.Utilities

Namespace Columna.CrediCapture.UI
''' <summary>
''' The three GUIDs here repeat the ClassId, InterfaceId and EventsId constants below and must stay
''' identical to them.
''' </summary>
<ComVisible(True), _
 ComClass("cf8a8ad4-7631-40aa-b80e-f4e60be28231", "85c54f4e-51e5-420d-ae73-c4577f462f5d", "2772a45a-e4b6-4f6e-acb5-230aafefd0f3"), _
 ProgId("Columna.ControlCrediCaptureAccounts")>
Public Class ControlCrediCaptureAccounts

    Public Const ClassId As String = "cf8a8ad4-7631-40aa-b80e-f4e60be28231"
    Public Const InterfaceId As String = "85c54f4e-51e5-420d-ae73-c4577f462f5d"
    Public Const EventsId As String = "2772a45a-e4b6-4f6e-acb5-230aafefd0f3"

    ''' <summary>
    ''' Passed as text to both Register and RegFileGen, so the two registration paths use the same
    ''' value.
    ''' </summary>
    Private Const BitmapId As Integer = 101

    ''' <summary>
    ''' Calls OnCreateControl directly once the designer-built child controls exist.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        OnCreateControl()

    End Sub


#Region "ActiveX Properties"

    ''' <summary>
    ''' The setter does not bind the given collection itself. It keeps only Fibu accounts of type
    ''' Supplier or Customer with sub-type WithholdingTaxHoldingAccount, wrapped in a new
    ''' PoolAccounts with the same manager, so reading the property back returns that new
    ''' collection. For example, assigning ten accounts of which three match yields a three-item
    ''' collection.
    ''' </summary>
    <DefaultValue(GetType(PoolAccounts))> _
    <Browsable(False)> _
    <Bindable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property PoolAccounts As PoolAccounts
        Get
            ' After Nothing the binding source holds the type itself, which is reported as Nothing.
            Return TryCast(PoolAccountsBindingSource.DataSource, PoolAccounts)

        End Get
        Set(ByVal Value As PoolAccounts)
            If Value Is Nothing Then
                ' Binding the type instead of Nothing keeps the grid's column layout while it
                ' shows no rows.
                PoolAccountsBindingSource.DataSource = GetType(PoolAccounts)
                Exit Property
            End If
            Dim ChargeAccountsTaxes As List(Of PoolAccount) = (From pa As PoolAccount In Value Where pa.AccountingType = Api.AccountingType.Fibu And (pa.Type = AccountTypes.Supplier Or pa.Type = AccountTypes.Customer) And pa.SubType = AccountSubTypes.WithholdingTaxHoldingAccount).ToList
            PoolAccountsBindingSource.DataSource = New PoolAccounts(Value.Manager, ChargeAccountsTaxes)
        End Set
    End Property

    ''' <summary>
    ''' Unlike PoolAccounts, the assigned collection is bound unfiltered; clearing works the same
    ''' way.
    ''' </summary>
    <DefaultValue(GetType(CrediCaptureAccounts))> _
    <Browsable(False)> _
    <Bindable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property CrediCaptureAccounts As CrediCaptureAccounts
        Get
            Return TryCast(CrediCapureAccountsBindingSource.DataSource, CrediCaptureAccounts)
        End Get
        Set(ByVal Value As CrediCaptureAccounts)
            If Value Is Nothing Then
                CrediCapureAccountsBindingSource.DataSource = GetType(CrediCaptureAccounts)
                Exit Property
            End If
            CrediCapureAccountsBindingSource.DataSource = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' For each selected pool row, the Id in column 0 is looked up in both collections. A capture
    ''' account is created only when none with that Id exists, copying name and description from the
    ''' pool account, so Ids already present are skipped. Save(False) runs once after the loop, and
    ''' only when at least one row was selected.
    ''' </summary>
    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        If dgvPoolAccounts.SelectedRows.Count > 0 Then
            For Each row As DataGridViewRow In dgvPoolAccounts.SelectedRows
                Dim id As String = CType(row.Cells(0).Value, String)
                Dim pa As Api.PoolAccount = PoolAccounts.ItemById(id, Api.AccountingType.Fibu)
                Dim cca As CrediCaptureAccount = CrediCaptureAccounts.ItemById(id)
                If cca Is Nothing Then
                    cca = New CrediCaptureAccount
                    cca.Id = id
                    cca.Name = pa.Name
                    cca.Description = pa.Description
                    CrediCaptureAccounts.Add(cca)
                End If
            Next
            CrediCaptureAccounts.Save(False)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the add handler on the capture grid. Each selected Id is removed if found, unknown
    ''' Ids are ignored, and the collection is saved once at the end.
    ''' </summary>
    Private Sub cmdSub_Click(sender As Object, e As EventArgs) Handles cmdRemove.Click
        If dgvCrediCaptureAccounts.SelectedRows.Count > 0 Then
            For Each row As DataGridViewRow In dgvCrediCaptureAccounts.SelectedRows
                Dim id As String = CType(row.Cells(0).Value, String)
                Dim cca As CrediCaptureAccount = CrediCaptureAccounts.ItemById(id)
                If cca IsNot Nothing Then
                    CrediCaptureAccounts.Remove(cca)
                End If
            Next
            CrediCaptureAccounts.Save(False)
        End If
    End Sub

#Region "COM Registration Function(s)"

    ''' <summary>
    ''' Runs when the assembly is registered for COM and hands the type to the shared registration
    ''' helper.
    ''' </summary>
    <ComRegisterFunction(), EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Sub Register(ByVal t As Type)

        ComRegistration.RegisterControl(t, BitmapId.ToString)

    End Sub

    <ComUnregisterFunction(), EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Sub Unregister(ByVal t As Type)

        ComRegistration.UnregisterControl(t)

    End Sub

    ''' <summary>
    ''' Returns registry script text for the control instead of writing the registry, using the same
    ''' bitmap value as Register.
    ''' </summary>
    <ComRegFileGenFunctionAttribute(), EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Function RegFileGen(ByVal t As Type, ByVal customCodeBasePath As String) As String

        Return ComRegistration.RegFileGenControl(t, customCodeBasePath, BitmapId.ToString)

    End Function

#End Region

#Region "Represents the method that will handle the Click event"
    ''' <summary>
    ''' Shadows the base Click so COM clients see a parameterless event. The handler below re-raises
    ''' it from the base class's Click.
    ''' </summary>
    Public Shadows Event Click()
#End Region

#Region "Represents the method that will handle the DoubleClick event"
    ''' <summary>
    ''' Raised from the base DoubleClick under the name DblClick.
    ''' </summary>
    Public Event DblClick()
#End Region

    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

#Region "ActiveX Properties"

    Public Shadows Property Visible As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    Public Shadows Property Enabled As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' COM hosts pass colors as OLE color integers. The getter and setter convert between that form
    ''' and the base ForeColor, and BackgroundColor does the same for BackColor.
    ''' </summary>
    Public Property ForegroundColor As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property BackgroundColor As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    ''' <summary>
    ''' Always reads back Nothing. A non-null value shows an information box, and the base image is
    ''' cleared either way.
    ''' </summary>
    Public Overrides Property BackgroundImage As System.Drawing.Image
        Get
            Return Nothing
        End Get
        Set(value As System.Drawing.Image)
            If value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

#End Region

#Region "Events Not Exposed By The Base Class"

    Private Sub UserControl_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.LinkDemand, Flags:=System.Security.Permissions.SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' WM_SETFOCUS, and a left or right button press reported through WM_PARENTNOTIFY, both
        ' become OnEnter calls. The button case is skipped when focus is already inside the
        ' control, so clicking a child of a focused control raises no extra Enter.
        If m.Msg = ActiveXControlHelpers.WM_SETFOCUS Then
            ' We received a SetFocus message so simulate the usercontrol's Got Focus event.
            Me.OnEnter(New EventArgs())
        Else
            If m.Msg = ActiveXControlHelpers.WM_PARENTNOTIFY Then
                If m.WParam.ToInt32() = ActiveXControlHelpers.WM_LBUTTONDOWN OrElse m.WParam.ToInt32() = ActiveXControlHelpers.WM_RBUTTONDOWN Then
                    If Not (Me.ContainsFocus) Then
                        ' The usercontrol doesn't have the focus.
                        ' Simulate the usercontrol's Got Focus event.
                        Me.OnEnter(New EventArgs())
                    End If
                End If
            End If
        End If

        ' Handle WM_DESTROY messages by forcing the disposing of this usercontrol.
        ' This is required to allow the usercontrol to properly handle SetFocus messages after the underlying native window has been 
        ' destroyed.
        If m.Msg = ActiveXControlHelpers.WM_DESTROY Then
            ' Dispose is skipped while the handle is being recreated, because that destroys and
            ' rebuilds the window while the control lives on. It is also skipped when disposal is
            ' already under way.
            If Not (Me.IsDisposed) AndAlso Not (Me.Disposing) AndAlso Not Me.RecreatingHandle Then
                Me.Dispose()
            End If
        End If

        ' Every message, including those handled above, still reaches the base WndProc.
        MyBase.WndProc(m)

    End Sub

    ''' <summary>
    ''' Each added child is wired to ValidationHandler, so focus moving between children can drive
    ''' this control's leave and validation events.
    ''' </summary>
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs) Handles Me.ControlAdded

        ' When a new Control is added to the UserControl we need to wire up a new
        ' event handler so that we can simulate the usercontrol's Lost Focus and Validation events.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)

    End Sub

#End Region

    ''' <summary>
    ''' Acts only once focus has left the whole control. It raises Leave and then, if
    ''' CausesValidation is set, Validating. A cancel with an active child sends focus back to that
    ''' child and skips Validated. A cancel with no active child still raises Validated.
    ''' </summary>
    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As EventArgs)

        ' The control that received the focus was a child control of the usercontrol.
        ' Simulate the usercontrol's Lost Focus and Validation events.
        If Not (Me.ContainsFocus) Then
            Me.OnLeave(e)
            If Me.CausesValidation Then
                Dim validatingEvent As New CancelEventArgs()
                Me.OnValidating(validatingEvent)
                If validatingEvent.Cancel AndAlso Me.ActiveControl IsNot Nothing Then
                    ' Validation failed so set the focus back to the userControl's active control.
                    Me.ActiveControl.Focus()
                Else
                    Me.OnValidated(e)
                End If
            End If
        End If

    End Sub

End Class
End Namespace
