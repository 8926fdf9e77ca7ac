Imports System.Runtime.InteropServices
Imports Ixtelix.Utilities

Namespace Columna.CrediCapture.UI
''' <summary>
''' The COM entry of CrediCapture: opens the open invoices for the takeover wizard, for the
''' investments of an asset and for the review of an asset's invoices, and passes the form's
''' events on to the host.
''' </summary>
<ComVisible(True)>
<Guid("2C7C8876-DA9A-4347-B9BC-29A144358274")>
<ClassInterface(ClassInterfaceType.None)>
<ComSourceInterfaces(GetType(IFormManagerEvents))>
<ProgId("Columna.CrediCapture")>
Public Class FormManager
    Implements IFormManager

    Private WithEvents _form As FormOpenInvoices
    Private _canceled As Boolean

    Public Event CrediCaptureStartWizard As CrediCaptureStartWizard
    Public Event CrediCaptureProgress As CrediCaptureProgress
    Public Event CrediCaptureEndWizard As CrediCaptureEndWizard

    Public Property Application As Api.Application Implements IFormManager.Application

    ''' <summary>The CrediCapture manager the forms drive; created on first use when none is set.</summary>
    Public Property Manager As Manager Implements IFormManager.Manager

    Public Function StartCrediCapture(assetId As Integer, grpKey As String, subgrpKey As String, handle As Integer) As Boolean Implements IFormManager.StartCrediCapture
        ShowForm(assetId, handle, OpenInvoicesView.NewWizard, Functionality.Initial, Application.OpenInvoices, grpKey, subgrpKey)
        Return Not _canceled
    End Function

    ''' <summary>
    ''' The invoices taken over by the asset, in the view that undoes a takeover. The list is taken
    ''' again whenever the view refreshes it, so an undone invoice leaves it.
    ''' </summary>
    Public Sub GetOpenInvoicesByAsset(assetId As Integer) Implements IFormManager.GetOpenInvoicesByAsset
        Dim invoices = Function() Application.OpenInvoices.Where(Function(invoice) invoice.AssetId = assetId)
        ShowForm(assetId, 0, OpenInvoicesView.EditMode, Functionality.Initial, New Api.OpenInvoices(Application, invoices, Nothing))
    End Sub

    ''' <summary>Returns the keys of the new bookings, Nothing when cancelled.</summary>
    Public Function TakeInvestmentsFromOP(handle As Integer, assetId As Integer) As String() Implements IFormManager.TakeInvestmentsFromOP
        Return ShowForm(assetId, handle, OpenInvoicesView.NewWizard, Functionality.Custom, Application.OpenInvoices)
    End Function

    Private Function ShowForm(assetId As Integer, handle As Integer, view As OpenInvoicesView, functionality As Functionality, invoices As Api.OpenInvoices,
                              Optional grpKey As String = Nothing, Optional subgrpKey As String = Nothing) As String()
        If Manager Is Nothing Then Manager = New Manager()
        Manager.Application = Application
        Manager.AssetId = assetId
        Manager.Handle = handle
        Using form As New FormOpenInvoices With {.Application = Application, .CCManager = Manager, .Functionality = functionality, .View = view,
                                                 .GroupKey = grpKey, .SubGroupKey = subgrpKey, .CrediCaptureAccounts = Application.CrediCaptureAccounts, .OpenInvoices = invoices}
            _form = form
            form.ShowDialog(New WindowWrapper(handle))
            _form = Nothing
            Return form.NewCreatedBookings
        End Using
    End Function

    Private Sub _form_CrediCaptureStartWizard() Handles _form.CrediCaptureStartWizard
        RaiseEvent CrediCaptureStartWizard()
    End Sub

    Private Sub _form_CrediCaptureProgress(openInvoiceId As String, newAssetId As Integer, ByRef cancel As Boolean) Handles _form.CrediCaptureProgress
        RaiseEvent CrediCaptureProgress(openInvoiceId, newAssetId, cancel)
    End Sub

    Private Sub _form_CrediCaptureEndWizard(canceled As Boolean) Handles _form.CrediCaptureEndWizard
        _canceled = canceled
        RaiseEvent CrediCaptureEndWizard(canceled)
    End Sub

End Class
End Namespace
