' Declares the COM-visible record for one open item, either imported from the Fibu or entered by
' hand, which can be taken over as an asset. Source records where it came from. OverTaken,
' OverTakenDate and AssetId record whether and when the item became an asset and which asset it
' created. AcceptedAccountingType records for which accounting types the starting values were
' taken over. Key is the read-only primary key.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ComVisible(True)>
<Guid("FED9D415-599F-4EA8-B83D-0991FEEC319A")>
Public Interface IOpenInvoice

#Region "Imports"

    <DisplayName("Key")>
    <Description("Feld: oin_Key. Eindeutiger Schlüssel (Primärschlüssel)")>
    ReadOnly Property Key() As String

    <DisplayName("AccountNr")>
    <Description("Feld: oin_AccountNr. Kontonummer anhand der der OP gefunden wurde")>
    Property AccountNr As String

    ''' <summary>
    ''' Unlike the other records, Id is writable and typed String: it holds the open-item number.
    ''' </summary>
    <DisplayName("OPNumber")>
    <Description("Feld: oin_Number. OP-Nummer")>
    Property Id As String

    <DisplayName("OPText")>
    <Description("Feld: oin_Text. Text des OP aus der Fibu")>
    Property Text As String

    <DisplayName("CreditorName")>
    <Description("Feld: oin_CreditorName. Name des Kreditors")>
    Property CreditorName As String

    ''' <summary>
    ''' InvoiceDate, PostingDate and CreationDate are declared DateTime while the other records use
    ''' Date. In VB both name System.DateTime.
    ''' </summary>
    <DisplayName("InvoiceDate")>
    <Description("Feld: oin_InvoiceDate. Rechnungsdatum")>
    Property InvoiceDate As DateTime

    <DisplayName("PostingDate")>
    <Description("Feld: oin_PostingDate. Buchungsdatum")>
    Property PostingDate As DateTime

    ''' <summary>
    ''' AmountExclVAT is the booking amount without VAT and InvoiceAmount is the invoice total. Both
    ''' are stored; neither is computed from the other here.
    ''' </summary>
    <DisplayName("AmountExclVAT")>
    <Description("Feld: oin_AmountExclVAT. Buchungs-Betrag ohne MwSt.")>
    Property AmountExclVAT As Double

    <DisplayName("InvoiceAmount")>
    <Description("Feld: oin_InvoiceAmount. Rechnungsbetrag")>
    Property InvoiceAmount As Double

    <DisplayName("PersonAccountNr")>
    <Description("Feld: oin_PersonAccountNr. Nummer des Personenkonto")>
    Property PersonAccountNr As Integer

    <DisplayName("DocId")>
    <Description("Feld: oin_DocId. Belegnummer")>
    Property DocId As Integer

    <DisplayName("CreationDate")>
    <Description("Feld: oin_CreationDate. Datum an dem der OP Importiert oder erfasst wurde.")>
    Property CreationDate As DateTime

    ''' <summary>
    ''' Read together with OverTakenDate: per the description, a set date also means the item was
    ''' taken over.
    ''' </summary>
    <DisplayName("OverTaken")>
    <Description("Feld: oin_overtaken. Wird der OP als Anlage übernommen? Oder, wenn ein datum gesetzt ist, wurde er übernommen.")>
    Property OverTaken As Boolean

    <DisplayName("Show")>
    <Description("Feld: oin_Show. OP anzeigen")>
    Property Show As Boolean

    <DisplayName("OverTakenDate")>
    <Description("Feld: oin_OverTakenDate. Datum, wann der OP als Anlage übernommen wurde")>
    Property OverTakenDate As DateTime

    ''' <summary>
    ''' Points at astr_num in the anl_str table, the same asset number used as AssetId elsewhere.
    ''' </summary>
    <DisplayName("AssetId")>
    <Description("Feld: oin_assetid. Eindeutige Nummer der Anlage, die durch diesen OP erstellt wurde. Tabelle anl_str Spalte astr_num")>
    Property AssetId As Integer

    <DisplayName("AcceptedAccountingType")>
    <Description("Feld: oin_AcceptedAccountingType. Speichert für welche Buchhaltungstypen die anfangswerte übernomen wurden Anbu Fibu oder und Kore.")>
    Property AcceptedAccountingType As Integer

    ''' <summary>
    ''' 1 means taken from the Fibu and 2 means entered manually; the description defines no other
    ''' values.
    ''' </summary>
    <DisplayName("Source")>
    <Description("Feld: oin_Source. Speichert woher die Daten kommen: 1 = Aus Fibu übernommen, 2 = Manuell erfasst")>
    Property Source As Integer

#End Region

#Region "Object Properties"

    ''' <summary>
    ''' Read-only link to the owning Application.
    ''' </summary>
    ReadOnly Property Application() As Columna.Api.Application

#End Region

End Interface
