' Shows the open invoices held by ControlOpenInvoices1 and lets the user turn the selected ones
' into assets or investment bookings, undo a take-over, delete or hide invoices, and open a detail
' window. View picks the button set, and Functionality picks which take-over path Apply follows.
' CCManager must be assigned before Apply or Update is used, and the manager's progress events are
' passed on as this form's CrediCaptureProgress. Shown raises CrediCaptureStartWizard. FormClosed
' raises CrediCaptureEndWizard with the canceled flag, which the Cancel button and both Apply
' paths set.
Imports Ixtelix.Utilities.Validation
Imports Ixtelix.Windows.Tools
Imports System.Text.RegularExpressions
Imports Ixtelix.Columna.CrediCapture.UI.Utility
Imports System.ComponentModel
Namespace Columna.CrediCapture.UI
Public Class FormOpenInvoices
    ''' <summary>
    ''' Declared WithEvents so that assigning a manager through CCManager also hooks
    ''' _ccManager_CrediCaptureProgress to it.
    ''' </summary>
    Private WithEvents _ccManager As Manager
    ''' <summary>
    ''' Passed to CrediCaptureEndWizard subscribers when the form closes. Both Apply paths overwrite
    ''' it, and so does cmdCancel_Click.
    ''' </summary>
    Private canceled As Boolean = False
    ''' <summary>
    ''' Copied into the manager's OverTakeOptions before the options dialog opens, and written back
    ''' after OK, so the next Apply starts from the last choice.
    ''' </summary>
    Private _grpKey As String
    Private _subgrpKey As String
    ''' <summary>
    ''' Initial selects the asset take-over path in cmdApply_Click. Any other value selects the
    ''' investment path.
    ''' </summary>
    Private _functionality As Functionality = Functionality.Initial
    ''' <summary>
    ''' Filled only by the investment path of cmdApply_Click. It stays Nothing after an asset
    ''' take-over.
    ''' </summary>
    Private _newCreatedBookings As String()
    ''' <summary>
    ''' Used for FormOverTakeOptions, the group lookups and the edit-mode delete. That delete also
    ''' reads assets through CCManager.Application, so both must be set.
    ''' </summary>
    Private _app As Api.Application

#Region "Konstruktor"
    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu
        Icon = GetWindowIcon()
        ' Runs with whatever View the control has at construction, so the buttons and title match
        ' before any property is assigned.
        EnableDisableControls()
    End Sub
#End Region

#Region "Properties"
    Public Property Functionality As Functionality
        Get
            Return _functionality
        End Get
        Set(value As Functionality)
            Me._functionality = value
        End Set
    End Property
    Public Property Application As Api.Application
        Get
            Return _app
        End Get
        Set(ByVal Value As Api.Application)
            _app = Value

        End Set
    End Property

    Public Property CCManager As Manager
        Get
            Return _ccManager
        End Get
        Set(value As Manager)
            Me._ccManager = value
        End Set
    End Property
    ''' <summary>
    ''' Ruft die Liste der offen Rechnungen ab
    ''' </summary>
    Public Property OpenInvoices As Api.OpenInvoices
        Get
            ' A pass-through to the grid control; the form keeps no copy of its own.
            Return ControlOpenInvoices1.OpenInvoices
        End Get
        Set(value As Api.OpenInvoices)
            ControlOpenInvoices1.OpenInvoices = value
        End Set
    End Property

    ''' <summary>
    ''' Ruft eine Liste mit allen Konten ab die für die Wandlung vom offenen Rechnung in ein Asset.
    ''' Diese Einstellung wird einmalig in der Administration global für alle Mandaten festgelegt.
    ''' </summary>
    Public Property CrediCaptureAccounts As Api.CrediCaptureAccounts
        Get
            Return ControlOpenInvoices1.CrediCaptureAccounts
        End Get
        Set(ByVal value As Api.CrediCaptureAccounts)
            ControlOpenInvoices1.CrediCaptureAccounts = value
        End Set
    End Property
    ''' <summary>
    ''' Ruft ab oder legt fest ob alle Rechnungen veretckt, unterdrückt oder angezeigt werden.
    ''' </summary>
    ''' <returns></returns>
    <Browsable(True), BindableAttribute(False), DefaultValueAttribute(OpenInvoicesView.NewWizard)>
    Public Property View As OpenInvoicesView
        Get
            Return ControlOpenInvoices1.View
        End Get
        Set(ByVal value As OpenInvoicesView)
            ' Buttons are relabelled only when the value actually changes.
            If ControlOpenInvoices1.View <> value Then
                ControlOpenInvoices1.View = value
                EnableDisableControls()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Ruft der selektierten Assetgruppenkey ab oder legt diesen fest.
    ''' </summary>
    Public Property GroupKey As String
        Get
            Return _grpKey
        End Get
        Set(value As String)
            _grpKey = value
        End Set
    End Property
    ''' <summary>
    ''' Ruft der selektierten Assetuntergruppenkey ab oder legt diesen fest.
    ''' </summary>
    Public Property SubGroupKey As String
        Get
            Return _subgrpKey
        End Get
        Set(value As String)
            _subgrpKey = value
        End Set
    End Property

    Public ReadOnly Property NewCreatedBookings As String()
        Get
            Return _newCreatedBookings
        End Get
    End Property

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Schaltet die Buttons in Abhängigkeit des Modes (Windows und Edit) um
    ''' </summary>
    Private Sub EnableDisableControls()
        ' NewWizard shows Apply and Show and labels the button Cancel. Every other view hides both
        ' and labels it Close, so that form can only browse, delete or show details.
        If Me.View = OpenInvoicesView.NewWizard Then
            Me.cmdApply.Visible = True
            Me.cmdCancel.Text = CrediCaptureStrings.btnTxtCancel
            Me.cmdShow.Visible = True
            Me.Text = CrediCaptureStrings.txtWizardWindowTitleNew
        Else
            Me.cmdApply.Visible = False
            Me.cmdCancel.Text = CrediCaptureStrings.btnTxtClose
            Me.cmdShow.Visible = False
            Me.Text = CrediCaptureStrings.txtWizardWindowTitleEdit
        End If
    End Sub

    ''' <summary>
    ''' Überprüft ob in der DataGridview Zeilen selektiert wurden.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ExistsData() As Boolean
        ' Shows the warning itself, so callers only need to return when it gives False.
        If ControlOpenInvoices1.SelectedOpenInvoices.Count = 0 Then
            MessageBox.Show(CrediCaptureStrings.msgNoOpSelected, CrediCaptureStrings.msgNoOpSelectedTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        Else
            Return True
        End If
    End Function
#End Region

#Region "Events"
#Region "Form"
    Private Sub FormCrediCapture_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Subscribers to the end event run under the wait cursor.
        UIHelper.SetWaitCursor()
        OnCrediCaptureEndWizard(canceled)
    End Sub

    Private Sub FormCrediCapture_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Start handlers run only after the form is on screen; the wait cursor is cleared after
        ' they return.
        OnCrediCaptureStartWizard()
        ' Starting label; FilterAllActiveChanged switches it whenever the control's filter state
        ' changes.
        cmdShow.Text = CrediCaptureStrings.btnTxtMarkedHide


        UIHelper.RemoveWaitCursor()
    End Sub

#End Region

#Region "Buttons"

    Private Sub cmdDetail_Click(sender As Object, e As EventArgs) Handles cmdDetails.Click
        If ExistsData() Then
            If ControlOpenInvoices1.SelectedOpenInvoices.Count > 0 Then
                Dim detail As New FormOpenInvoiceDetails
                ' Only the first selected invoice is shown. It is looked up again by ID in the
                ' full collection, and the window opens modeless with this form as owner.
                detail.OpenInvoice = Me.OpenInvoices.ItemById(ControlOpenInvoices1.SelectedOpenInvoices(0).ID)
                detail.Show(Me)
            End If
        End If
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        UIHelper.SetWaitCursor()
        ' The flag must be set before DialogResult and Close, because FormClosed reads it (setting
        ' DialogResult may already close a modal form). Closing the form any other way reports
        ' that the run was not canceled.
        canceled = True
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        If ExistsData() Then
            ' Edit mode undoes a take-over: it subtracts each selected invoice from its asset and
            ' returns the invoice to the untaken state.
            If Me.ControlOpenInvoices1.View = OpenInvoicesView.EditMode Then
                'Amortisationen vorhanden
                For Each selectecRow As Api.OpenInvoice In ControlOpenInvoices1.SelectedOpenInvoices
                    Dim key As String = Me.CCManager.Application.Assets.ItemById(selectecRow.AssetId).Key
                    If OpenInvoices.HasDepreciation(key) Then
                        MessageBox.Show(CrediCaptureStrings.msgCanNotDelete, CrediCaptureStrings.msgCanNotDeleteTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If
                Next
                For Each selectecRow As Api.OpenInvoice In ControlOpenInvoices1.SelectedOpenInvoices
                    Dim asset As Api.Asset = Application.Assets.ItemById(selectecRow.AssetId)
                    ' Each accounting type that was taken over is reduced on its own, and the
                    ' residual is reset to the new initial value. Example: Fibu initial 1000 and
                    ' an invoice of 200 excluding VAT give 800 for both the initial and residual
                    ' value.
                    If selectecRow.ExistsAccountingType(Api.AccountingType.Anbu) Then

                        asset.AnbuInitialValue -= selectecRow.AmountExclVAT
                        asset.AnbuResidualValue = asset.AnbuInitialValue
                    End If
                    If selectecRow.ExistsAccountingType(Api.AccountingType.Fibu) Then
                        asset.FibuInitialValue -= selectecRow.AmountExclVAT
                        asset.FibuResidualValue = asset.FibuInitialValue
                    End If
                    If selectecRow.ExistsAccountingType(Api.AccountingType.Kore) Then
                        asset.BebuInitialValue -= selectecRow.AmountExclVAT
                        asset.BebuResidualValue = asset.BebuInitialValue
                    End If
                    ' Line breaks are stripped first, so the text matches the single-line form it
                    ' has inside the description. Empty text is skipped because String.Replace
                    ' throws on an empty search string.
                    Dim invoiceText As String = selectecRow.Text.Replace(vbCrLf, "")
                    If invoiceText <> "" Then asset.Description = asset.Description.Replace(invoiceText, "")
                    asset = Nothing
                    ' Resets the invoice so it shows up again as open and can be taken over once
                    ' more.
                    selectecRow.Show = True
                    selectecRow.OverTaken = False
                    selectecRow.AcceptedAccountingType = Nothing
                    selectecRow.AssetId = Nothing
                    selectecRow.OverTakenDate = CDate("01.01.1900")
                Next

                ' Assets are saved before the invoices, then the grid is re-filtered to show the
                ' reset rows.
                Application.Assets.Save()
                Me.OpenInvoices.Save()
                Me.ControlOpenInvoices1.FilterRefresh()
            End If
            ' Separate from the edit-mode check. The View does not change in between, so at most
            ' one of the two blocks runs.
            If Me.ControlOpenInvoices1.View = OpenInvoicesView.NewWizard Then
                For Each selectecRow As Api.OpenInvoice In Me.ControlOpenInvoices1.SelectedOpenInvoices
                    ' One hidden invoice in the selection blocks deleting all of them.
                    If selectecRow.Show = False Then
                        MessageBox.Show(CrediCaptureStrings.msgCanNotDelete2, CrediCaptureStrings.msgCanNotDeleteTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If
                Next

                ' The default button is No. Any answer other than No deletes the selection.
                If MessageBox.Show(CrediCaptureStrings.msgDeleteOPs, CrediCaptureStrings.msgDeleteOPsTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.No Then
                    ' The selection is read once, before the first removal changes the grid.
                    For Each selectedRow As Api.OpenInvoice In Me.ControlOpenInvoices1.SelectedOpenInvoices.ToList()
                        Me.OpenInvoices.Remove(selectedRow)
                    Next
                    Me.OpenInvoices.Save()
                    Me.ControlOpenInvoices1.FilterRefresh()
                End If
            End If
        End If
    End Sub

    Private Sub cmdApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdApply.Click
        ' A missing manager is treated as a programming error and not reported to the user.
        If _ccManager Is Nothing Then
            Throw New InvalidOperationException("CrediCapture Manager wurde nicht gesetzt!")
        End If
        If ExistsData() Then
            If Me.Functionality = Functionality.Initial Then
                ' One invoice that is already taken over aborts the whole apply before the dialog
                ' opens.
                For Each selectecRow In Me.ControlOpenInvoices1.SelectedOpenInvoices
                    If selectecRow.OverTaken = True Then
                        MessageBox.Show(CrediCaptureStrings.msgOpAlredyBeenAccepted, CrediCaptureStrings.msgOpAlredyBeenAcceptedTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If
                Next

                Using frmOverTake As New FormOverTakeOptions
                    frmOverTake.Application = _app
                    ' Group selection is offered only when the manager's AssetId is zero or
                    ' negative.
                    If Me.CCManager.AssetId <= 0 Then
                        frmOverTake.GroupsEnabled = True
                    Else
                        frmOverTake.GroupsEnabled = False
                    End If

                    'Untergruppendaten zuweisen
                    If Not String.IsNullOrWhiteSpace(Me.GroupKey) Then
                        Me.CCManager.OverTakeOptions.GroupKey = Me.GroupKey
                        Me.CCManager.OverTakeOptions.Group = _app.Groups.FindByKey(Me.GroupKey)
                    End If
                    If Not String.IsNullOrWhiteSpace(Me.SubGroupKey) Then
                        Me.CCManager.OverTakeOptions.SubGroupKey = Me.SubGroupKey
                        Me.CCManager.OverTakeOptions.SubGroup = _app.Groups.FindByKey(Me.SubGroupKey)
                    Else
                        Me.CCManager.OverTakeOptions.SubGroupKey = ""
                        Me.CCManager.OverTakeOptions.SubGroup = Nothing
                    End If

                    'OverTakeOptions zuweisen 
                    frmOverTake.OverTakeOptions = Me.CCManager.OverTakeOptions

                    ' Cancelling the options dialog marks the run as canceled but leaves this form
                    ' open for another try.
                    If frmOverTake.ShowDialog(Me) <> DialogResult.OK Then
                        canceled = True
                        Return
                    Else
                        ' The keys are rebuilt from the chosen group objects, because the dialog
                        ' may have changed the objects without changing the keys.
                        If Me.CCManager.OverTakeOptions.Group IsNot Nothing Then Me.CCManager.OverTakeOptions.GroupKey = Me.CCManager.OverTakeOptions.Group.Key
                        If Me.CCManager.OverTakeOptions.SubGroup IsNot Nothing Then
                            Me.CCManager.OverTakeOptions.SubGroupKey = Me.CCManager.OverTakeOptions.SubGroup.Key
                        Else
                            Me.CCManager.OverTakeOptions.SubGroupKey = ""
                        End If
                        Me.CCManager.SaveOverTakeOptions() 'Speichern der SelectionChoice
                        Me.GroupKey = Me.CCManager.OverTakeOptions.GroupKey
                        Me.SubGroupKey = Me.CCManager.OverTakeOptions.SubGroupKey
                        ' canceled is set to the opposite of the take-over result, so a failed
                        ' take-over reports as canceled. The form then closes without setting a
                        ' DialogResult.
                        canceled = Not Me.CCManager.TakeInvoicesAsAsset(ControlOpenInvoices1.SelectedOpenInvoices, _ccManager.OverTakeOptions)
                        Me.ControlOpenInvoices1.FilterRefresh()
                        Me.Close()
                    End If
                End Using
            Else
                ' Investment path: the same already-taken check applies, followed by a different
                ' options dialog.
                For Each selectecRow In Me.ControlOpenInvoices1.SelectedOpenInvoices
                    If selectecRow.OverTaken = True Then
                        MessageBox.Show(CrediCaptureStrings.msgOpAlredyBeenAccepted, CrediCaptureStrings.msgOpAlredyBeenAcceptedTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If
                Next

                Using frmInvestmentsTakeOptions As New FormInvestmentsTakeOptions
                    'OverTakeOptions zuweisen 
                    frmInvestmentsTakeOptions.OverTakeOptions = Me.CCManager.OverTakeOptions
                    ' Cancelling here also returns early, so the form stays open and DialogResult
                    ' is not set.
                    If frmInvestmentsTakeOptions.ShowDialog(Me) <> DialogResult.OK Then
                        canceled = True
                        Return
                    Else
                        Me.CCManager.SaveOverTakeOptions() 'Speichern der SelectionChoice
                        canceled = False
                        ' The manager reads the options saved above; its returned bookings are
                        ' exposed through NewCreatedBookings.
                        Me._newCreatedBookings = Me.CCManager.TakeInvestmentsFromOP(ControlOpenInvoices1.SelectedOpenInvoices)
                        Me.ControlOpenInvoices1.FilterRefresh()
                    End If
                End Using
                ' Reached only after a confirmed dialog, so a caller using ShowDialog sees OK only
                ' when bookings were created.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    Private Sub cmdUpdateOp_Click(sender As Object, e As EventArgs) Handles cmdUpdateOp.Click
        If Me.CCManager Is Nothing Then
            Throw New InvalidOperationException("CrediCapture Manager wurde nicht gesetzt!")
        End If
        UIHelper.SetWaitCursor()
        ' Reloads the invoices from the manager, using the manager's own Handle, and then
        ' re-filters the grid.
        Me.CCManager.LoadOpenInvoices(Me.CCManager.Handle)
        Me.ControlOpenInvoices1.FilterRefresh()
        UIHelper.RemoveWaitCursor()
    End Sub

    ''' <summary>
    ''' cancel is passed ByRef through the whole chain, so a subscriber that sets it to True hands
    ''' that value back to the manager.
    ''' </summary>
    Private Sub _ccManager_CrediCaptureProgress(openInvoiceId As String, newAssetId As Integer, ByRef cancel As Boolean) Handles _ccManager.CrediCaptureProgress
        OnCrediCaptureProgress(openInvoiceId, newAssetId, cancel)
    End Sub

    Private Sub cmdShow_Click(sender As Object, e As EventArgs) Handles cmdShow.Click
        If ExistsData() Then
            For Each selectedRow As Api.OpenInvoice In ControlOpenInvoices1.SelectedOpenInvoices
                ' Invoices already taken over keep their Show state; only open ones toggle between
                ' hidden and shown.
                If selectedRow.OverTaken = False Then
                    If selectedRow.Show Then
                        selectedRow.Show = False
                    Else
                        selectedRow.Show = True
                    End If
                End If
            Next
            ' Only the selected invoices are saved, and the filter is reapplied so hidden rows
            ' disappear or reappear right away.
            ControlOpenInvoices1.SelectedOpenInvoices.Save()
            Me.ControlOpenInvoices1.FilterRefresh()
        End If
    End Sub

#End Region 'Buttons

#Region "ControlOpenInvoices"

    Private Sub ControlOpenInvoices1_FilterAllActiveChanged(sender As Object, e As EventArgs) Handles ControlOpenInvoices1.FilterAllActiveChanged
        ' The label names the action the button would trigger under the control's current filter
        ' state.
        If ControlOpenInvoices1.FilterAllActivControl Then
            cmdShow.Text = CrediCaptureStrings.btnTxtMarkedShow
        Else
            cmdShow.Text = CrediCaptureStrings.btnTxtMarkedHide
        End If
    End Sub

#End Region
#End Region

#Region "CrediCapture Events"
#Region "Events Start Wizard"
    ''' <summary>
    ''' Tritt ein wenn die Oberfläche aufgebaut ist und über keine
    ''' Elemente verfügt.
    ''' </summary>
    Protected Overridable Sub OnCrediCaptureStartWizard()
        ' Overridable so a derived form can act before or instead of the subscribers.
        RaiseEvent CrediCaptureStartWizard()
    End Sub

    ''' <summary>
    ''' Tritt ein wenn die Oberfläche aufgebaut ist und über keine
    ''' Elemente verfügt.
    ''' </summary>
    Public Event CrediCaptureStartWizard As CrediCaptureStartWizard
#End Region
#Region "Events ProgressOnWizard"
    ''' <summary>
    ''' Gibt den Fortschritt der StartActions aus.
    ''' </summary>
    ''' <param name="openInvoiceId">Rechnungsnummer.</param>
    ''' <param name="newAssetId">AssetID der neuen angelegten Vermögensposition.</param>
    Protected Overridable Sub OnCrediCaptureProgress(ByVal openInvoiceId As String, newAssetId As Integer, ByRef cancel As Boolean)
        ' RaiseEvent passes cancel by reference, so a subscriber's change reaches the manager
        ' through _ccManager_CrediCaptureProgress.
        RaiseEvent CrediCaptureProgress(openInvoiceId, newAssetId, cancel)
    End Sub

    ''' <summary>
    ''' Gibt den Fortschritt der StartActions aus.
    ''' </summary>
    Public Event CrediCaptureProgress As CrediCaptureProgress
#End Region
#Region "Events End Wizard"
    ''' <summary>
    ''' Tritt ein um den Wizard zu beenden und entsprechend zu kopieren.
    ''' </summary>
    ''' <param name="canceled">Gibt an ob der Wizard abgebrochen wurde.</param>
    Protected Overridable Sub OnCrediCaptureEndWizard(canceled As Boolean)
        ' Receives the flag as it stood when the form closed; it is False unless a cancel or
        ' failed take-over set it.
        RaiseEvent CrediCaptureEndWizard(canceled)
    End Sub

    ''' <summary>
    ''' Tritt ein um den Wizard zu beenden und entsprechend zu kopieren.
    ''' </summary>
    Public Event CrediCaptureEndWizard As CrediCaptureEndWizard
#End Region
#End Region 'Events

End Class
End Namespace
