' Declares the COM-visible collection contract for OpenInvoice rows, under a fixed GUID that COM
' clients bind to. Items can be found by string key, string id, integer index, ItemByPk or
' ItemByUk. Add and Remove change membership, Requery is a Sub, and Save reports its outcome as a
' Boolean.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

<ComVisible(True)>
<Guid("9cf27679-235b-4aa4-b75d-ccb930e4050e")>
<Description("Tabelle: OpenInvoices. Speichert die gefundenen OP aus der Fibu und den Status ob übernommen wird, wurde oder nicht.")>
Public Interface IOpenInvoices

    ''' <summary>
    ''' As the Default member, a call like invoices("k") resolves here, by key rather than by
    ''' position.
    ''' </summary>
    Default ReadOnly Property ItemByKey(ByVal key As String) As OpenInvoice

    ReadOnly Property ItemById(ByVal id As String) As OpenInvoice

    ReadOnly Property Item(ByVal index As Integer) As OpenInvoice

    ReadOnly Property Count() As Integer

    ReadOnly Property Application() As Application

    ''' <summary>Add a New OpenInvoice To OpenInvoices.</summary>
    Sub Add(ByVal openInvoice As OpenInvoice)

    ''' <summary>Deletes a OpenInvoice.</summary>
    Sub Remove(ByVal openInvoice As OpenInvoice)

    Function ItemByPk(ByVal pkValue As String) As OpenInvoice

    Function ItemByUk(ByVal id As String) As OpenInvoice

    Sub Requery()

    Function Save() As Boolean

    Function GetEnumerator() As System.Collections.IEnumerator

End Interface
