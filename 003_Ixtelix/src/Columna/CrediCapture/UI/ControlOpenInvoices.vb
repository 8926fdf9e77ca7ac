' Shows a grid of open invoices that works both on .NET forms and as an ActiveX control in COM
' hosts. A list assigned to OpenInvoices is handed to two filter panels: one for the new-capture
' wizard view and one for the edit view. View decides which panel is visible, and each panel's
' FilterChanged handler puts its filtered result into the grid and updates the record count.
' Selected rows are mapped back to invoices by the Id in the grid's third column, and a
' double-click opens a details dialog. The rest passes clicks, colors, focus and validation
' between the Windows Forms control and its COM host.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports Ixtelix.Utilities
Imports Ixtelix.Columna.Api
Imports Ixtelix.ActiveXControlHelpers

Namespace Columna.CrediCapture.UI
<ComClass(ControlOpenInvoices.ClassId, ControlOpenInvoices.InterfaceId, ControlOpenInvoices.EventsId), _
 ComVisible(True), _
 ProgId("Columna.ControlOpenInvoices"), _
 DefaultBindingProperty("OpenInvoices")> _
Public Class ControlOpenInvoices

#Region "ActiveX Control Guids"
    ''' <summary>
    ''' ComClass uses these fixed identifiers for the COM class, its interface and its event
    ''' interface, so changing any of them makes COM hosts see a different control.
    ''' </summary>
    Public Const ClassId As String = "e5627dec-2698-4549-b14f-828a08f0367f"
    Public Const InterfaceId As String = "4c152946-57a5-419b-8b0e-207ddb956148"
    Public Const EventsId As String = "5ba9fd59-35b8-45f8-b507-1e5440214036"
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Holds the last non-null list assigned, or Nothing after clearing. SelectedOpenInvoices takes
    ''' its Manager from here, and the double-click handler checks it before doing anything.
    ''' </summary>
    Private origOpenInvoices As OpenInvoices
    ''' <summary>
    ''' The View setter acts only when the value changes, so assigning NewWizard at start leaves the
    ''' panels with the visibility they got at construction.
    ''' </summary>
    Private _view As OpenInvoicesView = OpenInvoicesView.NewWizard
#End Region

    Public Sub New()
        InitializeComponent()
        OnCreateControl()
    End Sub

#Region "Data Properties"
    <Category("Data")> _
    <DefaultValue(GetType(OpenInvoices))> _
    <Browsable(False)> _
    <Bindable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property OpenInvoices() As OpenInvoices
        Get
            ' When the list is cleared, the binding source holds the OpenInvoices type rather than
            ' a list, which keeps the column schema while showing no rows; that placeholder is
            ' reported as Nothing.
            If OpenInvoicesBindingSource.DataSource Is GetType(OpenInvoices) Then
                Return Nothing
            Else
                Return DirectCast(OpenInvoicesBindingSource.DataSource, OpenInvoices)
            End If
        End Get
        Set(ByVal value As OpenInvoices)
            If value Is Nothing Then
                ' Putting the type back, rather than Nothing, keeps the bound columns defined
                ' after the data is cleared.
                OpenInvoicesBindingSource.DataSource = GetType(OpenInvoices)
                origOpenInvoices = Nothing
                ControlOpenInvoicesFilterNew1.OpenInvoices = Nothing
                ControlOpenInvoicesFilterExists1.OpenInvoices = Nothing
            Else
                OpenInvoicesBindingSource.DataSource = value
                origOpenInvoices = value
                ControlOpenInvoicesFilterNew1.OpenInvoices = value
                ControlOpenInvoicesFilterExists1.OpenInvoices = value
            End If
            ' Runs for both branches, so clearing the list also blanks the last accepted date
            ' label.
            SetLastAcceptedDate()
        End Set
    End Property
#End Region

    <Category("Data")> _
    <DefaultValue(GetType(CrediCaptureAccounts))> _
    <Browsable(False)> _
    <Bindable(True)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property CrediCaptureAccounts() As CrediCaptureAccounts
        Get
            ' Only the new-capture panel receives the accounts, and the edit view's panel never
            ' sees them.
            Return ControlOpenInvoicesFilterNew1.CrediCaptureAccounts
        End Get
        Set(ByVal value As CrediCaptureAccounts)
            ControlOpenInvoicesFilterNew1.CrediCaptureAccounts = value
        End Set
    End Property

    <Browsable(True)> _
    <Bindable(True)> _
    <DefaultValue(OpenInvoicesView.NewWizard)> _
  Public Property View() As OpenInvoicesView
        Get

            Return _view
        End Get
        Set(ByVal value As Ixtelix.Columna.CrediCapture.UI.OpenInvoicesView)
            ' Toggles the panels only on an actual change. NewWizard shows the new-capture panel,
            ' and every other view value shows the edit panel.
            If value <> _view Then
                _view = value
                Select Case _view

                    Case OpenInvoicesView.NewWizard
                        ControlOpenInvoicesFilterExists1.Visible = False
                        ControlOpenInvoicesFilterNew1.Visible = True

                    Case Else
                        ControlOpenInvoicesFilterExists1.Visible = True
                        ControlOpenInvoicesFilterNew1.Visible = False

                End Select

            End If
        End Set
    End Property

    <Browsable(False)> _
    <Bindable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property SelectedOpenInvoices() As OpenInvoices
        Get
            Dim lst As New List(Of OpenInvoice)
            ' Each selected row is turned back into an invoice by looking up the Id held in its
            ' third cell, so the column order of the grid must keep the Id at index 2.
            For Each row As DataGridViewRow In dgvData.SelectedRows
                'create an OpenInvoice
                lst.Add(OpenInvoices.ItemById(CType(row.Cells(2).Value, String)))
            Next
            ' The result shares the Manager of the list last assigned, even when the rows come
            ' from a panel's filtered list.
            Return New OpenInvoices(origOpenInvoices.Manager, lst)
        End Get
    End Property

    <Browsable(False)> _
    <Bindable(False)> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property FilterAllActivControl() As Boolean
        Get
            Return ControlOpenInvoicesFilterNew1.FilterAllActiv
        End Get
    End Property

    ''' <summary>
    ''' Refreshes only the panel that matches the current view, just as View chooses which panel is
    ''' visible.
    ''' </summary>
    Friend Sub FilterRefresh()
        Select Case View
            Case OpenInvoicesView.NewWizard
                ControlOpenInvoicesFilterNew1.FilterRefresh()
            Case Else
                ControlOpenInvoicesFilterExists1.FilterRefresh()
        End Select
    End Sub

    Private Sub ControlOpenInvoicesFilterNew1_FilterAllActiveChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ControlOpenInvoicesFilterNew1.FilterAllActiveChanged
        OnFilterActiveChaned()
    End Sub

    Private Sub ControlOpenInvoicesFilterNew1_FilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ControlOpenInvoicesFilterNew1.FilterChanged
        ' An empty or missing filter result unbinds the grid and shows a count of 0. This handler
        ' does not check View, so it fills the grid in either view.
        If Not ControlOpenInvoicesFilterNew1.FilteredOpenInvoices Is Nothing AndAlso ControlOpenInvoicesFilterNew1.FilteredOpenInvoices.Count > 0 Then
            dgvData.DataSource = ControlOpenInvoicesFilterNew1.FilteredOpenInvoices
            lblRecordCount.Text = dgvData.Rows.Count.ToString
        Else
            dgvData.DataSource = Nothing
            lblRecordCount.Text = 0
        End If
    End Sub

    Private Sub ControlOpenInvoicesFilterExists1_FilterChanged(sender As Object, e As EventArgs) Handles ControlOpenInvoicesFilterExists1.FilterChanged
        ' Both panels filter every list assigned, but only the panel of the current view fills the
        ' grid (the new-capture panel's handler runs first, so in the edit view this one wins).
        If View = OpenInvoicesView.NewWizard Then Return
        If Not ControlOpenInvoicesFilterExists1.FilteredOpenInvoices Is Nothing AndAlso ControlOpenInvoicesFilterExists1.FilteredOpenInvoices.Count > 0 Then
            dgvData.DataSource = ControlOpenInvoicesFilterExists1.FilteredOpenInvoices
            lblRecordCount.Text = dgvData.Rows.Count.ToString
        Else
            dgvData.DataSource = Nothing
            lblRecordCount.Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Recounts only when rows are reset, added or removed, because an edited item does not change
    ''' the number of grid rows.
    ''' </summary>
    Private Sub OpenInvoicesBindingSource_ListChanged(sender As Object, e As ListChangedEventArgs) Handles OpenInvoicesBindingSource.ListChanged
        Select Case e.ListChangedType
            Case ListChangedType.Reset, ListChangedType.ItemAdded, ListChangedType.ItemDeleted
                lblRecordCount.Text = dgvData.Rows.Count.ToString
        End Select
    End Sub

    Private Sub dgvData_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvData.CellDoubleClick
        ' SelectedOpenInvoices is rebuilt on each access, so it is evaluated twice here. The
        ' dialog shows only the first selected invoice, looked up again by its Id in the current
        ' list.
        If origOpenInvoices IsNot Nothing AndAlso SelectedOpenInvoices().Count > 0 Then
            Using f As New FormOpenInvoiceDetails
                f.OpenInvoice = OpenInvoices.ItemById(SelectedOpenInvoices().Item(0).Id)
                f.ShowDialog(Me)
            End Using
        End If
    End Sub

#Region "Other function"
    Private Sub SetLastAcceptedDate()
        If Not OpenInvoices Is Nothing AndAlso OpenInvoices.Count > 0 Then
            ' Shows the latest OverTakenDate in the current culture's short date form. For
            ' example, dates of March 1 and March 15 display March 15.
            lblLastAcceptedDate.Text = (From op In OpenInvoices Select op.OverTakenDate).Max.ToString("d")
        Else
            lblLastAcceptedDate.Text = ""
        End If
    End Sub

#End Region

    Public Event FilterAllActiveChanged As EventHandler
    ''' <summary>
    ''' Passes the new-capture panel's FilterAllActiveChanged on to the hosts of this control, with
    ''' this control as the sender.
    ''' </summary>
    Protected Sub OnFilterActiveChaned()
        RaiseEvent FilterAllActiveChanged(Me, EventArgs.Empty)
    End Sub

#Region "ComRegFileGen Function"
    <EditorBrowsable(EditorBrowsableState.Never),
     ComRegisterFunction()>
    Private Shared Sub Register(ByVal t As Type)
        ' The bitmap id is passed as the string "101" both when registering and when generating a
        ' registration file.
        ComRegistration.RegisterControl(t, BitmapId.ToString)
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never),
     ComUnregisterFunction()>
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never),
     ComRegFileGenFunction()>
    Private Shared Function RegFileGen(ByVal t As Type, ByVal customCodeBasePath As String) As String
        Return ComRegistration.RegFileGenControl(t, customCodeBasePath, BitmapId.ToString)
    End Function

#End Region

#Region "ToolStrip ActiveX Control Wrapper"
    Private Const BitmapId As Integer = 101

    ''' <summary>
    ''' These parameterless events let COM hosts see Click and DblClick. They are raised from the
    ''' base control's Click and DoubleClick handlers below.
    ''' </summary>
    Public Shadows Event Click()
    Public Shadows Event DblClick()

#End Region
    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub
    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

#Region "Base Class Property overrides"
    ''' <summary>
    ''' Visible and Enabled are declared again here only to forward to the base control, so they
    ''' become members of this class itself.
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

    Public Shadows Property ForegroundColor() As Integer
        Get
            ' Converts between the OLE color integer used by COM hosts and the Color used by
            ' ForeColor and BackColor.
            Return GetOleColorFromColor(ForeColor)
        End Get
        Set(ByVal Value As Integer)
            ForeColor = GetColorFromOleColor(Value)
        End Set
    End Property

    Public Shadows Property BackgroundColor() As Integer
        Get
            Return GetOleColorFromColor(BackColor)
        End Get
        Set(ByVal Value As Integer)
            BackColor = GetColorFromOleColor(Value)
        End Set
    End Property

    ''' <summary>
    ''' The getter always returns Nothing, and the setter always clears the base image, showing a
    ''' message only when a non-null image was offered.
    ''' </summary>
    Public Overrides Property BackgroundImage() As Image
        Get
            Return Nothing
        End Get
        Set(ByVal Value As Image)
            If Not (Value Is Nothing) Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

#End Region

#Region "Handle focus issues"
    Private Sub UserControl_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    <SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.UnmanagedCode)>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_SETFOCUS As Integer = &H7
        Const WM_PARENTNOTIFY As Integer = &H210
        Const WM_LBUTTONDOWN As Integer = &H201
        Const WM_RBUTTONDOWN As Integer = &H204
        Const WM_DESTROY As Integer = &H2
        ' A COM host may give focus without the usual Windows Forms activation, so Enter is raised
        ' here directly.
        If m.Msg = WM_SETFOCUS Then
            ' This is typically sent when tabbing the control into focus from VB6.
            Me.OnEnter(New EventArgs)

        ElseIf m.Msg = WM_PARENTNOTIFY AndAlso _
            (m.WParam.ToInt32() = WM_LBUTTONDOWN OrElse _
             m.WParam.ToInt32() = WM_RBUTTONDOWN) Then

            ' This message is sent when clicking "inside" the control.

            If Not Me.ContainsFocus Then
                ' Enter is raised only when focus is not already inside, so a click on another
                ' child does not raise it again.
                Me.OnEnter(New EventArgs)
            End If
        ElseIf m.Msg = WM_DESTROY Then

            ' This message is sent to the usercontrol when the 
            ' host form is destroyed.

            If Not Me.IsDisposed AndAlso Not Me.Disposing AndAlso Not Me.RecreatingHandle Then
                ' WM_DESTROY also arrives while Windows Forms recreates the handle, and disposing
                ' then would destroy a control that is still in use. The IsDisposed and Disposing
                ' checks prevent a second dispose.
                MyBase.Dispose()
            End If
        End If

        ' Every message, including those handled above, still reaches the base procedure.
        MyBase.WndProc(m)
    End Sub

    Private Sub InteropUserControl_ControlAdded(sender As System.Object, e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ' Each added child is wired to ValidationHandler, so focus leaving any child can raise
        ' Leave and validation for the whole control.
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf Me.ValidationHandler)
    End Sub
    Friend Sub ValidationHandler(sender As Object, e As EventArgs)
        ' If focus has only moved between children of this control, nothing is raised.
        If Me.ContainsFocus Then
            Exit Sub
        End If
        ' Raises Leave, then Validating when CausesValidation is set. A cancelled Validating
        ' returns focus to the active child instead of raising Validated.
        Me.OnLeave(e)
        If (Me.CausesValidation = True) Then
            Dim validationArgs As New CancelEventArgs
            Me.OnValidating(validationArgs)
            If ((validationArgs.Cancel = True) AndAlso
                (Not Me.ActiveControl Is Nothing)) Then
                Me.ActiveControl.Focus()
            Else
                Me.OnValidated(e)
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
