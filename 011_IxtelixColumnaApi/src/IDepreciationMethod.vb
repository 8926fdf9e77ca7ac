' Declares one depreciation method from anl_abs: how it depreciates, whether imputed interest is
' charged, and how over-depreciation continues. Some values only make sense together:
' PercentValueOrDuration depends on DepreciationType. The over-depreciation amount and duration
' depend on OverDepreciationType.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Abschreibungsmethode
''' Tabelle: anl_abs
''' Primary key [aabs_key]. 
''' </summary>
<ComVisible(True)>
<Guid("A89DB748-9F3C-4509-BB8B-5837F8E263AF")>
Public Interface IDepreciationMethod

#Region "Properties"

    ''' <summary>
    ''' The first four members name no table field in their descriptions, unlike the rest.
    ''' </summary>
    <Description("Gibt den Namen zurück oder setzt diesen.")>
    Property Name() As String

    <Description("Gibt den Abschreibungstyp zurück oder setzt diesen.")>
    Property DepreciationType() As DepreciationType

    <Description("Gibt den Typ (Kostenstelle/-art/-träger) zurück oder setzt diesen.")>
    Property ProzentBetrag() As PercentAmount

    ''' <summary>
    ''' The meaning of this value switches with DepreciationType, so the same number, such as 10, is
    ''' read as an amount, a percentage or a duration.
    ''' </summary>
    <Description("Gibt je nach Abschreibungstyp den Betrag, die Prozent oder die Dauer zurück oder legt diese fest.")>
    Property PercentValueOrDuration() As Double

    <DisplayName("Key")>
    <Description("Feld: aabs_key. 12_23")>
    ReadOnly Property Key As String

    <DisplayName("Nummer")>
    <Description("Feld: aabs_num. 23")>
    ReadOnly Property Id As Integer

    <DisplayName("Abschreibungsart (code)")>
    <Description("Feld: aabs_art. 1=Linear, 2=Arithmetisch-degressiv, 3=Geometrisch-degressiv, 4=Progressiv, 5=benutzerdefiniert")>
    Property MethodType As Api.MethodType

    ''' <summary>
    ''' This is exposed as a Boolean although the field stores 1 or 0. ImputedInterest and
    ''' ImputedInterestBase describe the interest that it switches on.
    ''' </summary>
    <DisplayName("mit kalkulatorischem Zins oder ohne")>
    <Description("Feld: aabs_mitk. ""1=true; 0=false""")>
    Property WithImputedInterest As Boolean

    <DisplayName("kalkulatorischer Zins")>
    <Description("Feld: aabs_kzin. 3.375")>
    Property ImputedInterest As Double

    ''' <summary>
    ''' With 0, interest is charged on the residual value; with 1, it is charged on the starting
    ''' value.
    ''' </summary>
    <DisplayName("0 = Restwert, 1 = Ausgangswert")>
    <Description("Feld: aabs_kalkzinsbasis. 1")>
    Property ImputedInterestBase As Integer

    <DisplayName("Typ der Überabschreibung")>
    <Description("Feld: aabs_ueberabstyp. 1 = mit letztem abgs. Betrag, 2 = mit Prozentsatz von letztem abgs. Betrag, 3 = Dauer mit festem Betrag, 4 = Dauer mit festen Prozenten von Startwert")>
    Property OverDepreciationType() As OverDepreciationType

    ''' <summary>
    ''' This is an amount in francs for a fixed-amount type such as 3 and a percentage for types 2
    ''' and 4. For example, type 4 with value 10 and duration 5 reads as 10 percent of the starting
    ''' value over five years.
    ''' </summary>
    <DisplayName("Überabschreibungswert")>
    <Description("Feld: aabs_ueberabswert. In Franken oder Prozent")>
    Property OverDepreciationAmountOrPercent() As Double

    ''' <summary>
    ''' This is counted in years and belongs to the duration-based types 3 and 4.
    ''' </summary>
    <DisplayName("Überabschreibungsdauer")>
    <Description("Feld: aabs_ueberabsdauer. In Jahre")>
    Property OverDepreciationDuration() As Integer

    ' ++++ unterstützt Kalk. Zinsen für Überabschreibung ++++
    <DisplayName("Überabs. Kalk. Zinsen")>
    <Description("Feld: aabs_ueberabskalk. Aktiviert Kalkulatorische Zinsen für Überabschreibung")>
    Property ImputedInterestOverDepreciation() As Boolean
    'aabs_ueberabskalk

    ReadOnly Property Application As Application

#End Region

End Interface
