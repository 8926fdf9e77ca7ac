Namespace Columna.CrediCapture.UI
''' <summary>One open invoice's details, read in the details control.</summary>
Public Class FormOpenInvoiceDetails
    Inherits Form

    ''' <summary>
    ''' The form keeps no invoice of its own: OpenInvoice passes straight through to this control in
    ''' both directions.
    ''' </summary>
    Private ReadOnly details As New Taldadex.CrediCapture.UI.ControlOpenInvoiceDetails With {.Dock = DockStyle.Fill}

    Public Sub New()
        ' Only Cancel is given as a dialog result, where the options forms give OK and Cancel,
        ' because this form only shows an invoice and confirms nothing.
        Utility.LayOut(Me, "Offener Posten", details, DialogResult.Cancel)
    End Sub

    Public Property OpenInvoice As Api.OpenInvoice
        Get
            Return details.OpenInvoice
        End Get
        Set(value As Api.OpenInvoice)
            details.OpenInvoice = value
        End Set
    End Property

End Class
End Namespace
