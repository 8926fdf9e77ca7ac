Imports System.Runtime.InteropServices
Imports System.ComponentModel

Public Interface IBaseAccount
    Inherits Ixtelix.Data.IDataRowObject

    <DisplayName("Key")>
    <Description("Feld: akpl_key. 12_564_2_30_84")>
    ReadOnly Property Key() As String

    <DisplayName("Kontonummer")>
    <Description("Feld: akpl_num. 84")>
    Property Id As String

    <DisplayName("Kontobezeichnung")>
    <Description("Feld: akpl_bez. a.o. Ertrag")>
    Property Name() As String

    <DisplayName("Zusatztext")>
    <Description("Feld: akpl_text. blabla...")>
    Property Description() As String

    <DisplayName("Woher kommt das Konto")>
    <Description("Feld: akpl_sou. ""1=Anbu; 2=Sesam; 3=Obolus Fibutype""")>
    Property AccountingType() As AccountingType

    <DisplayName("Kontenart-Nummer")>
    <Description("Feld: akpl_kar. 30 [dkar_kar]")>
    Property Type() As AccountTypes

    <DisplayName("Kostenstelle")>
    <Description("Feld: akpl_kos. 18.03.1908")>
    Property SubType() As AccountSubTypes

    <DisplayName("Quellkonto-Nr")>
    <Description("Feld: akpl_snum. Source Id")>
    Property SourceAccountNr() As String

    <DisplayName("Kostenstelle-Nummer")>
    <Description("Feld: akpl_kosnr. 29 [dkos_kos]")>
    Property CostCenterNr() As Integer

    <DisplayName("Updatedatum des Saldos")>
    <Description("Feld: akpl_supd. 05.10.2002")>
    Property BalanceUpdated() As DateTime

    <DisplayName("Saldovortrag")>
    <Description("Feld: akpl_salvt. balance carried forward")>
    Property BalanaceForward() As Double

    <DisplayName("Saldo1")>
    <Description("Feld: akpl_sal1. Current Balance")>
    Property Balance() As Double

    <DisplayName("Saldo2")>
    <Description("Feld: akpl_sal2. Budget")>
    Property BalanceBudget() As Double

    <DisplayName("Saldo Vorjahr")>
    <Description("Feld: akpl_salv. Balance privous year")>
    Property BalanceOfPreviousYear() As Double

    <DisplayName("Stufe in der Erfolgsrechnung")>
    <Description("Feld: akpl_stu. 0=kein, 1=1., 2=2., 3=3.")>
    Property ContributionMarginLevel() As Integer


    ReadOnly Property Application As Application

    ''' <summary>
    ''' Copy returns the base interface type, so callers that need a derived account type must cast
    ''' the result.
    ''' </summary>
    Function Copy() As IBaseAccount

End Interface
