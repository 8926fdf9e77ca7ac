' Declares the COM-visible contract for one depreciation plan row, with each property mapped to
' the column named in its Description attribute. Key and Id are read-only, so callers can identify
' a plan by them but cannot reassign them. The other properties can be edited. The interface has
' no save member of its own; IDepreciationPlans declares Save. The sample values in the
' descriptions fit together: the sample Key F_12_13245_9000 contains the sample Type code F,
' AssetId 13245 and Id 9000, the same three values that IDepreciationPlans.ItemByUk takes.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' COM clients bind to this interface through the fixed Guid. Changing the Guid, or reordering or
''' removing members, breaks clients built against the current layout. DisplayName and Description
''' on the members come from System.ComponentModel and are what property grids and
''' TypeDescriptor-based tools show.
''' </summary>
<ComVisible(True)>
<Guid("B45988C1-5CD9-4EDC-852F-8614CDE2A538")>
Public Interface IDepreciationPlan

#Region "Properties"

    ' COLUMN: aauf_Key
    <DisplayName("Key")>
    <Description("Feld: aauf_key. F_12_13245_9000")>
    ReadOnly Property Key() As String

    ' Column:aauf_art
    <DisplayName("Auftragsart")>
    <Description("Feld: aauf_art. ""C=Columna-Abschreibung; F=Fibu-Abschreibung; B=Bebu-Abschreibung; M=Mitteilung; W=Wartung""")>
    Property Type() As BookingEventType

    ' Column:aauf_strn
    <DisplayName("Nummervon(Anlagenummer, aauf_str)")>
    <Description("Feld: aauf_strn. 13245")>
    Property AssetId() As Integer

    ' Column:aauf_num
    <DisplayName("Nummer")>
    <Description("Feld: aauf_num. 9000")>
    ReadOnly Property Id() As Integer

    ' Column:aauf_dat1
    <DisplayName("Start-Datum")>
    <Description("Feld: aauf_dat1. 08.02.1997")>
    Property StartDate() As Date

    ' Column:aauf_dat2
    <DisplayName("End-Datum")>
    <Description("Feld: aauf_dat2. 08.02.1998")>
    Property EndDate() As Date

    ' Column:aauf_vzpkt
    <DisplayName("Zeitpunkt der letzten Ausführung")>
    <Description("Feld: aauf_vzpkt. 22.02.1996")>
    Property LastExecutionDate() As Date

    ' Column:aauf_zpkt
    <DisplayName("nächster Zeitpunkt für Ausführung")>
    <Description("Feld: aauf_zpkt. 22.02.1997")>
    Property NextExecutionDate() As Date

    ' Column:aauf_hau
    <DisplayName("Häufigkeit")>
    <Description("Feld: aauf_hau. 1_D [dhau_key]")>
    Property FrequencyKey() As String

    ' Column:aauf_text
    <DisplayName("Anlageauftragstext")>
    <Description("Feld: aauf_text. Kaminfeger Meldung hinterlassen")>
    Property Text() As String

    ' Column:aauf_ame
    <DisplayName("Abschreibungsmethode")>
    <Description("Feld: aauf_ame. Abschreibungsmethoden-Key aus der Tabelle: [anl_azuo]. [azuo_key]")>
    Property DepreciationMethodKey() As String

    ' Column:aauf_kon1
    <DisplayName("Kontonummer1 (ER) für Sesam Fibu")>
    <Description("Feld: aauf_kon1. Konto für Fibu aus Tabelle anl_kpl.Key")>
    Property AccountNr() As String

    ' Column:aauf_exe
    <DisplayName("Disabled/Enabled")>
    <Description("Feld: aauf_exe. ""1=eingeschaltet; 0=ausgeschaltet""")>
    Property State() As Integer

    ' Column:aauf_anfwert
    <DisplayName("Abschreibungsausgangswert")>
    <Description("Feld: aauf_anfwert. 45'000")>
    Property DepreciationValue() As Double

    ' Column: aauf_typ
    <DisplayName("Abschreibungsplan Typ")>
    <Description("Feld: aauf_typ. 0 = Anlage spezifisch 1=Anlage vererbt 2=Gruppenvater 3=Gruppeabschreibungsplan - vererbt")>
    Property DepreciationType() As Integer

    ' Column:aauf_ref
    <DisplayName("Referenz zu Vatereintrag (Vererbung) ~ aauf_key")>
    <Description("Feld: aauf_ref")>
    Property ParentReference() As String

    'Spalte: aauf_budget 
    ' 0 = inaktiv
    ' 1 = Für diesen Plan werden Budgetbuchungen erstellt
    <DisplayName("Budgetbuchungen aktivieren")>
    <Description("Feld: aauf_budget. 0 = inaktiv 1 = Für diesen Plan werden Budgetbuchungen erstellt")>
    Property Budget() As Integer

#End Region


#Region "Object Properties"
    ''' <summary>
    ''' Has no setter, so a caller can reach the owning Application from a plan but cannot attach
    ''' the plan to another Application through this interface.
    ''' </summary>
    ReadOnly Property Application() As Application
#End Region

End Interface
