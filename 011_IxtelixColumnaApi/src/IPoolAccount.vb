Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' The Guid and the member order fix this interface for COM clients. Key is read-only, but Id, the
''' account number, is writable here, unlike in IOrganizationalUnit. Type and SubType use the
''' AccountTypes and AccountSubTypes enums rather than plain integers.
''' </summary>
<Guid("5c03e423-718f-428e-a559-cd3b7733bd02")>
<ComVisible(True)>
Public Interface IPoolAccount

#Region " Properties "
    ''' <summary>
    ''' Feld: akon_key. 12_564_2_30_84
    ''' </summary>
    <DisplayName("Key")>
    <Description("Feld: akon_key. 12_564_2_30_84")>
    ReadOnly Property Key() As String

    ''' <summary>
    ''' Feld: akon_num. 84
    ''' </summary>
    <DisplayName("Kontonummer")>
    <Description("Feld: akon_num. 84")>
    Property Id() As String

    ''' <summary>
    ''' Feld: akon_bez. a.o. Ertrag
    ''' </summary>
    <DisplayName("Kontobezeichnung")>
    <Description("Feld: akon_bez. a.o. Ertrag")>
    Property Name() As String

    ''' <summary>
    ''' Feld: akon_text. blabla...
    ''' </summary>
    <DisplayName("Zusatztext")>
    <Description("Feld: akon_text. blabla...")>
    Property Description() As String

    ''' <summary>
    ''' Together with Id, this value forms the lookup for IPoolAccounts.ItemById. ItemByUk also
    ''' needs Type, so changing any of these three moves the account to another unique key.
    ''' </summary>
    <DisplayName("Woher kommt das Konto")>
    <Description("Feld: akon_sou. ""1=Anbu; 2=Fibu; 3=Kore""")>
    Property AccountingType() As Api.AccountingType

    ''' <summary>
    ''' Feld: akon_kar. Nummer aus der Tabelle "def_kar" spalte "dkar_kar". 1 = Kostenart (KAR), 2 = Kostenstelle (KST), 3 = Kostenträger (KTR), 4 = Bilanz (BIL), 5 = Erfolg (ER)
    ''' </summary>
    <DisplayName("Kontenart-Nummer")>
    <Description("Feld: akon_kar. Nummer aus der Tabelle ""def_kar"" spalte ""dkar_kar"". 1 = Kostenart (KAR), 2 = Kostenstelle (KST), 3 = Kostenträger (KTR), 4 = Bilanz (BIL), 5 = Erfolg (ER)")>
    Property Type() As Ixtelix.Columna.Api.AccountTypes

    ''' <summary>
    ''' Feld: akon_kos. Nummer aus der Tabelle "def_kos" spalte "dkos_kos". 1 = Kosten (A), 2 = Ertrag (E), 3 = Vorkostenstelle (VKS), 4 = Hilfskostenstelle (NKS), 5 = Hauptkostenstelle (HKS), 6 = aktiv (a), 7 = passiv (p), 8 = Aufwand (A), 9 = Ertrag (E), 10 = [kein] (n)
    ''' </summary>
    <DisplayName("Kostenstelle")>
    <Description("Feld: akon_kos. Nummer aus der Tabelle ""def_kos"" spalte ""dkos_kos"". 1 = Kosten (A), 2 = Ertrag (E), 3 = Vorkostenstelle (VKS), 4 = Hilfskostenstelle (NKS), 5 = Hauptkostenstelle (HKS), 6 = aktiv (a), 7 = passiv (p), 8 = Aufwand (A), 9 = Ertrag (E), 10 = [kein] (n)")>
    Property SubType() As Ixtelix.Columna.Api.AccountSubTypes

    ''' <summary>
    ''' Feld: akon_snum. 2200
    ''' </summary>
    <DisplayName("Quellkonto-Nr")>
    <Description("Feld: akon_snum. 2200")>
    Property SourceAccountNr() As String

    ''' <summary>
    ''' Feld: akon_kosnr. Zurzeit immer 0
    ''' </summary>
    <DisplayName("Kostenstelle-Nummer")>
    <Description("Feld: akon_kosnr. Zurzeit immer 0")>
    Property CostCenterNr() As Integer

    ''' <summary>
    ''' Feld: akon_supd. 05.10.2002
    ''' </summary>
    <DisplayName("Updatedatum des Saldos")>
    <Description("Feld: akon_supd. 05.10.2002")>
    Property BalanceUpdated() As Date

    ''' <summary>
    ''' Feld: akon_salvt. balance carried forward
    ''' </summary>
    <DisplayName("Saldovortrag")>
    <Description("Feld: akon_salvt. balance carried forward")>
    Property BalanaceForward() As Double

    ''' <summary>
    ''' Feld: akon_sal1. Current Balance
    ''' </summary>
    <DisplayName("Saldo1")>
    <Description("Feld: akon_sal1. Current Balance")>
    Property Balance() As Double

    ''' <summary>
    ''' Feld: akon_sal2. Budget
    ''' </summary>
    <DisplayName("Saldo2")>
    <Description("Feld: akon_sal2. Budget")>
    Property BalanceBudget() As Double

    ''' <summary>
    ''' Feld: akon_salv. Balance privous year
    ''' </summary>
    <DisplayName("Saldo Vorjahr")>
    <Description("Feld: akon_salv. Balance privous year")>
    Property BalanceOfPreviousYear() As Double

    ''' <summary>
    ''' Feld: akon_stu. 0=kein, 1=1., 2=2., 3=3.
    ''' </summary>
    <DisplayName("Stufe in der Erfolgsrechnung")>
    <Description("Feld: akon_stu. 0=kein, 1=1., 2=2., 3=3.")>
    Property ContributionMarginLevel() As Integer

    ''' <summary>
    ''' Feld: akon_stat. 0=pro Ges. n. akt., 1=pro Ges akt.
    ''' </summary>
    <DisplayName("Status")>
    <Description("Feld: akon_stat. 0=pro Ges. n. akt., 1=pro Ges akt.")>
    Property Status() As Integer

    ''' <summary>
    ''' SourceId is not a parameter of ItemByPk, ItemById or ItemByUk. The collection cannot find an
    ''' account by it directly.
    ''' </summary>
    <DisplayName("SourceId")>
    <Description("Feld: akon_SourceId. Eindeutiger Key aus der Fibu um aktualisierungen zu vereinfachen. Zurzeit nur von Mirus verwendet")>
    Property SourceId() As String

    ''' <summary>
    ''' Application has no DisplayName, so property grids show the member name. Keep it last so the
    ''' earlier vtable slots stay unchanged.
    ''' </summary>
    ReadOnly Property Application() As Application

#End Region

End Interface
