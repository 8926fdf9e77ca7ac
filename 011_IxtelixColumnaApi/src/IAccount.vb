' Declares the COM-visible contract for a single account record. Each property's Description
' attribute names its backing field, prefixed akpl_, followed by a sample value or note, and
' DisplayName gives the caption. Type and SubType hold flag combinations of AccountTypes and
' AccountSubTypes, while AccountingType records the accounting source. Key and Application can
' only be read.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.Common.UI
Imports Ixtelix.TextTranslation

<ComVisible(True)>
<Guid("A89DB747-9F2C-4508-BB9B-5827F8E262AE")>
Public Interface IAccount

    ''' <summary>
    ''' Read-only, unlike Id, which has a setter, so callers can change the account number but not
    ''' the key.
    ''' </summary>
    <DisplayName("Key")>
    <Description("Feld: akpl_key. 12_564_2_30_84")>
    ReadOnly Property Key As String

    <DisplayName("Kontonummer")>
    <Description("Feld: akpl_num. 84")>
    Property Id As String

    <DisplayName("Kontobezeichnung")>
    <Description("Feld: akpl_bez. a.o. Ertrag")>
    Property Name As String

    <DisplayName("Zusatztext")>
    <Description("Feld: akpl_text. blabla...")>
    Property Description As String

    <DisplayName("Woher kommt das Konto")>
    <Description("Feld: akpl_sou. ""1=Anbu; 2=Sesam; 3=Obolus Fibutype""")>
    Property AccountingType As AccountingType

    <DisplayName("Kontenart-Nummer")>
    <Description("Feld: akpl_kar. 30 [dkar_kar]")>
    Property Type As AccountTypes

    <DisplayName("Kostenstelle")>
    <Description("Feld: akpl_kos. 18.03.1908")>
    Property SubType As AccountSubTypes

    <DisplayName("Quellkonto-Nr")>
    <Description("Feld: akpl_snum. Source Id")>
    Property SourceAccountNr As String

    ''' <summary>
    ''' A plain Integer number, separate from the SubType flags declared above it.
    ''' </summary>
    <DisplayName("Kostenstelle-Nummer")>
    <Description("Feld: akpl_kosnr. 29 [dkos_kos]")>
    Property CostCenterNr As Integer

    <DisplayName("Updatedatum des Saldos")>
    <Description("Feld: akpl_supd. 05.10.2002")>
    Property BalanceUpdated As Date

    <DisplayName("Saldovortrag")>
    <Description("Feld: akpl_salvt. balance carried forward")>
    Property BalanaceForward As Double

    <DisplayName("Saldo1")>
    <Description("Feld: akpl_sal1. Current Balance")>
    Property Balance As Double

    <DisplayName("Saldo2")>
    <Description("Feld: akpl_sal2. Budget")>
    Property BalanceBudget As Double

    <DisplayName("Saldo Vorjahr")>
    <Description("Feld: akpl_salv. Balance privous year")>
    Property BalanceOfPreviousYear As Double

    ''' <summary>
    ''' The attribute text gives 0 for no level and 1 to 3 for the first to third level.
    ''' </summary>
    <DisplayName("Stufe in der Erfolgsrechnung")>
    <Description("Feld: akpl_stu. 0=kein, 1=1., 2=2., 3=3.")>
    Property ContributionMarginLevel As Integer

    ReadOnly Property Application As Application
End Interface
