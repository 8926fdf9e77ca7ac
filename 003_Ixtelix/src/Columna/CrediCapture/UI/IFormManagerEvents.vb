' COM dispatch event interface with fixed DispIds for the capture wizard's start, per-item
' progress and end callbacks.
Imports System.Runtime.InteropServices
Namespace Columna.CrediCapture.UI
    <ComVisible(True)>
    <Guid("0A2179F3-15B0-4BD8-941A-75E253AF9B72")>
    <InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
    Public Interface IFormManagerEvents
        <DispId(1)>
        Sub CrediCaptureStartWizard()
        <DispId(2)>
        Sub CrediCaptureProgress(openInvoiceId As String, newAssetId As Integer, ByRef cancel As Boolean)
        <DispId(3)>
        Sub CrediCaptureEndWizard(canceled As Boolean)
    End Interface
End Namespace
