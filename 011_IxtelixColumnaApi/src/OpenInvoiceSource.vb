' COM-visible origin of an open invoice, with explicit values 0 to 2.
Imports System.Runtime.InteropServices

<ComVisible(True)>
<Guid("ce12cbdc-fff6-4e96-9bc3-96e29ac15427")>
Public Enum OpenInvoiceSource
    None = 0
    FibuImported = 1
    Manually = 2
End Enum
