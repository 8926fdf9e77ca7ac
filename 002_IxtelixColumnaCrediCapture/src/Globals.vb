''' <summary>
''' Callback signatures for wizard start, wizard end with canceled flag, and per-item progress.
''' </summary>
Public Delegate Sub CrediCaptureEndWizard(canceled As System.Boolean)
Public Delegate Sub CrediCaptureStartWizard()
Public Delegate Sub CrediCaptureProgress(openInvoiceId As String, newAssetId As Integer, ByRef cancel As Boolean)
