' COM-visible contract that exposes the host Application object and loads open invoices for an
' integer handle.
Imports Ixtelix.Columna.Api

<System.Runtime.InteropServices.ComVisible(True)> _
<System.Runtime.InteropServices.Guid("E66B6B8F-4244-4E6F-B130-4F5B4DA8907B")> _
Public Interface IManager

    Property Application() As Ixtelix.Columna.Api.Application

    Sub LoadOpenInvoices(ByVal handle As Integer)

End Interface
