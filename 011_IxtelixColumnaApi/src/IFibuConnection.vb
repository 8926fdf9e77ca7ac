' Declares the COM-visible record for one Fibu client and business-year connection. Key and Id are
' read-only and every other property is writable. Several columns are shared by the different
' external accounting systems, so what ConnectionInfo, Username, Password, ExternalClientNumber,
' ExternalBusinessYearNr and NumberRange mean depends on FibuType. A caller should read FibuType
' before interpreting any of them. DateFrom and DateTo bound the business year the connection is
' for.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' The fixed Guid is the identity COM clients bind to. Keep it and the member order stable.
''' </summary>
<ComVisible(True)>
<Guid("49C48EF2-76A0-4E44-8D66-F0DEBD7DBAE6")>
<Description("Tabelle: def_extd. Speichert Fibu Mandant und Geschäftsjahr")>
Public Interface IFibuConnection

#Region "Primary Key"

    <DisplayName("Key")>
    <Description("Feld: ext_key. 16_1_18")>
    ReadOnly Property Key() As String

    ''' <summary>
    ''' The description says Id is a running number per client. It is therefore unique only together
    ''' with the client, not across the whole table.
    ''' </summary>
    <DisplayName("Id")>
    <Description("Feld: ext_lnr. Laufnummer: Automatische fortlaufende nummer pro Mandant")>
    ReadOnly Property Id() As Integer

#End Region

#Region "Properties"

    ''' <summary>
    ''' For one accounting system this holds a file path, for others other connection details. Check
    ''' FibuType before using it.
    ''' </summary>
    <DisplayName("ConnectionInfo")>
    <Description("Feld: ext_dire. Verbindungs-Infos, Pfad bei Sage")>
    Property ConnectionInfo() As String

    <DisplayName("Username")>
    <Description("Feld: ext_wprofil. Benutzername für Login. Früher W&W Profil")>
    Property Username() As String

    ''' <summary>
    ''' What this holds depends on FibuType: a client password for one system, a login password
    ''' otherwise.
    ''' </summary>
    <DisplayName("Password")>
    <Description("Feld: ext_passwd. Mandantenpasswort bei Sage, sonst Login Passwort")>
    Property Password() As String

    ''' <summary>
    ''' An Integer whose meaning depends on FibuType: a client ID or number for the systems that use
    ''' it.
    ''' </summary>
    <DisplayName("ClientNumber")>
    <Description("Feld: ext_mman. Mirus oder Topal Mandanten-ID/Nummer")>
    Property ExternalClientNumber As Integer

    ''' <summary>
    ''' Also depends on FibuType: either a business-year ID or a start month, so its range differs
    ''' by system.
    ''' </summary>
    <DisplayName("BusinessYearNr")>
    <Description("Feld: ext_mges. Topal Geschäftsjahr-ID oder Mirus Startmonat")>
    Property ExternalBusinessYearNr As Integer

    ''' <summary>
    ''' Stored as a plain String; nothing in the interface checks that it is a well-formed URL.
    ''' </summary>
    <DisplayName("WebserviceUrl")>
    <Description("Feld: ext_mlog. Url zu Webservice. Früher Mirus-Logfile Nr.")>
    Property WebserviceUrl As String

    ''' <summary>
    ''' The description says only one accounting system currently uses this owner value.
    ''' </summary>
    <DisplayName("WebserviceOwner")>
    <Description("Feld: ext_wman. Webservice Eigentümer wird zurzeit nur von Mirus verwendet. Früher W&W Fibumandantennummer")>
    Property WebserviceOwner As String

    ''' <summary>
    ''' Reserve1 and Reserve2 are spare string columns with no defined meaning in this interface.
    ''' </summary>
    <DisplayName("Reserve1")>
    <Description("Feld: ext_wges. Reserve1 Früher W&W Fibugeschäftsjahrnummer")>
    Property Reserve1 As String

    <DisplayName("Reserve2")>
    <Description("Feld: ext_wrk. Reserve2 Früher W&W Fiburechnungskreisnummer")>
    Property Reserve2 As String

    <DisplayName("DateFrom")>
    <Description("Feld: ext_data. Anfangsdatum des GJs")>
    Property DateFrom() As Date

    <DisplayName("DateTo")>
    <Description("Feld: ext_datb. Enddatum des GJs")>
    Property DateTo() As Date

    ''' <summary>
    ''' A number-range name. For one system it holds a key into that system's number-range table.
    ''' </summary>
    <DisplayName("NumberRange")>
    <Description("Feld: ext_nrkreis. Nummernkreis-Bezeichnung (Bei W&W ist das der NRC_MAIN key)")>
    Property NumberRange() As String

    '1=Sesam 2=Mirus 3=W&W 5=Abacus 6=Topal
    <DisplayName("Fibutyp")>
    <Description("Feld: ext_fibu. 1=Sesam 2=Mirus 3=W&W 5=Abacus 6=Topal")>
    Property FibuType() As Integer

    '1=JA;2=NEIN
    <DisplayName("Buchungen verdichet übergeben")>
    <Description("Feld: ext_verdicht. 1=JA 2=NEIN")>
    Property Compacted() As Integer

#End Region


#Region "Object Properties"
    ''' <summary>
    ''' Read-only link back to the owning Application.
    ''' </summary>
    ReadOnly Property Application() As Application
#End Region

End Interface
