Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace Columna.CrediCapture.UI
    ''' <summary>
    ''' COM clients bind to this GUID and, with the default dual interface, to member order, so
    ''' changing either or reordering members breaks existing callers.
    ''' </summary>
    <ComVisible(True)>
    <Guid("6135AD7B-CC18-43B5-817A-33C4B6F4624B")>
    Public Interface IFormManager
        <Description("Gibt das Columna-""Columna.Api.Application""-Objekt zurück oder legt es fest.")>
        Property Application() As Columna.Api.Application
        Property Manager() As Manager
        ''' <summary>
        ''' Startet die Erfassung der Offenen Posten
        ''' </summary>
        ''' <returns>Falls die Erfassung abgebrochen wurde, wird False zurückgegeben.  Andernfalls True.</returns>
        Function StartCrediCapture(assetId As Integer, grpKey As String, subgrpKey As String, handle As Integer) As Boolean
        Sub GetOpenInvoicesByAsset(assetId As Integer)
        Function TakeInvestmentsFromOP(handle As Integer, assetId As Integer) As String()
    End Interface
End Namespace
