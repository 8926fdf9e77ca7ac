' Declares one account of the CrediCaptureAccounts table as a COM interface.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ComVisible(True)>
<Guid("3EEC5643-3706-43B9-9046-711B8C2E5626")> _
Public Interface ICrediCaptureAccount

#Region "Properties"

<DisplayName("Key")>
<Description("Feld: cca_key. Eindeutiger Schlüssel Primärschlüssel")>
ReadOnly Property Key As String

''' <summary>
''' Unlike the Integer ids of the other records here, Id is a writable String that holds the account
''' number, while Key stays read-only as the primary key.
''' </summary>
<DisplayName("Accountnumber")>
<Description("Feld: cca_Number. Kontonummer")>
Property Id As String


<DisplayName("Kontobezeichnung")>
<Description("Feld: cca_Name. Name des Kontos")>
Property Name As String

<DisplayName("Zusatztext")>
<Description("Feld: cca_Description. Beschreibung/Kommentar des Kontos")>
Property Description As String

ReadOnly Property Application As Application

#End Region


End Interface
