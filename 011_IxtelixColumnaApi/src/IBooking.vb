' Declares the COM-visible contract for one event record of the anl_ere table: a depreciation,
' interest or notice event. Each property maps to the table field named in its Description
' attribute. That text also gives a sample value or the code list the property holds. Callers
' reach a record through the IBookings collection, by its string key or by the four-part unique
' key of Id, EventType, GroupNr and PlanningNr. COM clients bind to the fixed Guid and to the
' member order, so adding, removing or reordering members changes the contract for existing
' callers.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Ereignis-Datensatz (Abschreibungen, Zinsen, Mitteilungen)
''' Tabelle: anl_ere
''' Primary key [aere_key]. 
''' </summary>
<ComVisible(True)>
<Guid("A89DB748-9F3C-4509-BB8B-5837F8E264AF")>
Public Interface IBooking

#Region "Properties"

    ''' <summary>
    ''' Key, Id and Application are the only read-only members here, so callers cannot assign Key or
    ''' Id through this interface. The sample values of EventType, GroupNr, PlanningNr and Id (F,
    ''' 45, 9000, 2) all appear in the sample key F_12_45_9000_2.
    ''' </summary>
    <DisplayName("Key")>
    <Description("Feld: aere_key. F_12_45_9000_2")>
    ReadOnly Property Key As String

    <DisplayName("Nummer")>
    <Description("Feld: aere_num. 2")>
    ReadOnly Property Id As Integer

    ''' <summary>
    ''' The enum carries the letter codes F, B and M listed in the description. Whether a record is
    ''' F or B decides which of FibuKeyForDepreciation and BebuKeyForDepreciation it fills.
    ''' </summary>
    <DisplayName("Ereignisart")>
    <Description("Feld: aere_art. ""F=Fibu-Abschreibung; B=Bebu-Abschreibung; M=Mitteilung""")>
    Property EventType As Api.BookingEventType

    <DisplayName("Gruppe-Nummer")>
    <Description("Feld: aere_grp. 45")>
    Property GroupNr As Integer

    <DisplayName("Buchungstext")>
    <Description("Feld: aere_text. 6,5% MWSt.")>
    Property Description As String

    <DisplayName("Planungs-Nummer")>
    <Description("Feld: aere_auft. 9000 [aauf_num]")>
    Property PlanningNr As Integer

    ''' <summary>
    ''' BookingType is a plain Integer, so its type does not limit it to the codes 0 to 6. Code 2
    ''' marks an imputed-interest booking, the same case that FlagsForInterestRate marks with 1.
    ''' </summary>
    <DisplayName("Buchungstyp (Ursprung der Buchung)")>
    <Description("Feld: aere_typ. 0=Normal 1=Hist 2=KalkZins 3=Wertver 4=Ausmuster 5=Budget 6=Manuelle Abschreibung")>
    Property BookingType As Integer

    ''' <summary>
    ''' Amount is what should be depreciated under the order. In the samples it is 2'000.00, while
    ''' DepreciationChargeForBebu keeps the original Bebu amount of 1'800.00 before accruals, so the
    ''' two values can differ.
    ''' </summary>
    <DisplayName("Auftrags-Betrag (soviel müsste abgeschrieben werden)")>
    <Description("Feld: aere_bet. 2'000.00")>
    Property Amount As Double

    <DisplayName("Buchungsbeleg-Nummer")>
    <Description("Feld: aere_bel. 43")>
    Property DocNum As Integer

    ''' <summary>
    ''' Booked and Journalized are separate 0/1 states. A booking can be posted here (1) while
    ''' Journalized is still 0, so a check for a journalized booking must read Journalized.
    ''' </summary>
    <DisplayName("Buchung verbucht (nicht journalisiert!)")>
    <Description("Feld: aere_jou. ""1=verbucht; 0=n. verbucht""")>
    Property Booked As Integer

    ''' <summary>
    ''' Like the other Integer flags in this interface, 1 means set and 0 means not set. The Integer
    ''' type accepts other values too, so compare against 1 rather than treating any non-zero value
    ''' as set.
    ''' </summary>
    <DisplayName("Ereignis ausgeführt")>
    <Description("Feld: aere_aus. ""1=ausgeführt; 0=n. ausgeführt""")>
    Property EventExecutedNr As Integer

    <DisplayName("Buchung journalisiert")>
    <Description("Feld: aere_fix. ""1=journalisiert; 0=n. journalisiert""")>
    Property Journalized As Integer

    <DisplayName("Mitteilung per Email versandt")>
    <Description("Feld: aere_ver. ""1=true; 0=false""")>
    Property MessageSentByEmail As Integer

    ''' <summary>
    ''' A postponed booking is one marked as faulty. ErrorCode carries a code alongside it, and 0
    ''' there means no error.
    ''' </summary>
    <DisplayName("Zurückgestellt (Buchung ist fehlerhaft)")>
    <Description("Feld: aere_zur. ""1=zurückgestellt; 0=n. zurückgestellt""")>
    Property BookingPostpond As Integer

    ''' <summary>
    ''' In Visual Basic, Date and DateTime are the same .NET type, so MutationDate, PeriodDate and
    ''' DocumentDate can be compared directly.
    ''' </summary>
    <DisplayName("Mutationsdatum des Ereignisses")>
    <Description("Feld: aere_datm. 22.02.1999")>
    Property MutationDate As DateTime

    <DisplayName("Error-Code: 0=kein Error")>
    <Description("Feld: aere_error. 0")>
    Property ErrorCode As Integer

    ''' <summary>
    ''' Account holds the expense account and ContraAccount the balance-sheet account. CostType
    ''' through Method give the cost-accounting assignment for the depreciation, and the members
    ''' ending in ForImputedInterest hold the same four for imputed interest.
    ''' </summary>
    <DisplayName("Fibu-Konto1 (Aufwand)")>
    <Description("Feld: aere_kon1")>
    Property Account As String

    <DisplayName("Fibu-Konto2 (Bilanz)")>
    <Description("Feld: aere_kon2")>
    Property ContraAccount As String

    <DisplayName("Kostenart für die Abschreibung")>
    <Description("Feld: aere_kar1")>
    Property CostType As String

    <DisplayName("Kostenstelle für die Abschreibung")>
    <Description("Feld: aere_kst1")>
    Property CostCenter As String

    <DisplayName("Kostenträger für die Abschreibung")>
    <Description("Feld: aere_ktr1")>
    Property ProfitCenter As String

    <DisplayName("Methode für die Abschreibung")>
    <Description("Feld: aere_met1")>
    Property Method As String

    <DisplayName("Sammellauf-Nummer (= anl_auf_aauf_slauf)")>
    <Description("Feld: aere_slauf. 23")>
    Property CollectionNr As Integer

    <DisplayName("Flag für Kalk.zinsbuchungen")>
    <Description("Feld: aere_zinsbuchg. 1 = Zinsbuchung")>
    Property FlagsForInterestRate As Integer

    <DisplayName("Flag für Abrenzungsbuchungen (Bebu)")>
    <Description("Feld: aere_abgrbuchung. 1 = Abgrenzungsbuchung")>
    Property FlagsForDelimitationBooking As Integer

    ''' <summary>
    ''' This flag reads opposite to its name: 0 means posting is possible and 1 means it is not, as
    ''' in a test run.
    ''' </summary>
    <DisplayName("Flag für Testlauf 0 = Verbuchung möglich 1 = nichtmöglich")>
    <Description("Feld: aere_test")>
    Property IsPossibleToPost As Integer

    <DisplayName("Urspr. Abschreibungsbetrag in Bebu (ohne Abgr.)")>
    <Description("Feld: aere_origbebubetr. 1'800.00")>
    Property DepreciationChargeForBebu As Double

    <DisplayName("Ereignisprotokoll-Key")>
    <Description("Feld: aere_epro. 12_455 [aepro_key]")>
    Property EventLogKey As String

    <DisplayName("Key der betroffenen Anlage")>
    <Description("Feld: aere_astrkey. 12_2_55")>
    Property AssetKey As String

    <DisplayName("Schnittstellenkey")>
    <Description("Feld: aere_xman. [xman_key]")>
    Property InterfaceKey As Integer

    ''' <summary>
    ''' The Fibu and Bebu records of one depreciation point at each other: a Bebu record fills this
    ''' key and a Fibu record fills BebuKeyForDepreciation. The samples F_12_45_9000_1 and
    ''' F_12_45_9000_2 differ only in their last part, and the Bebu sample equals the sample Key.
    ''' </summary>
    <DisplayName("Key der Fibu-Abschreibung (nur bei Bebu-Records)")>
    <Description("Feld: aere_fibukey. F_12_45_9000_1")>
    Property FibuKeyForDepreciation As String

    <DisplayName("Key der Bebu-Abschreibung (nur bei Fibu-Records)")>
    <Description("Feld: aere_bebukey. F_12_45_9000_2")>
    Property BebuKeyForDepreciation As String

    ''' <summary>
    ''' OldPlanNr, NewPlanNr, EndDateForPlan and PlanNrForRevisiedDate together keep the state of a
    ''' changed plan: its original number, end date and aauf_datx, beside the new plan number.
    ''' </summary>
    <DisplayName("Ursp. Planungs-Nummer")>
    <Description("Feld: aere_aufold")>
    Property OldPlanNr As Integer

    <DisplayName("Neue Planungsnummer")>
    <Description("Feld: aere_aufneu")>
    Property NewPlanNr As Integer

    <DisplayName("Ursp. Enddatum des geänderten Plans")>
    <Description("Feld: aere_enddatori")>
    Property EndDateForPlan As Date

    ''' <summary>
    ''' The sample F_12_45_9000_1 matches the sample FibuKeyForDepreciation, so a mother key has the
    ''' same form as a booking Key.
    ''' </summary>
    <DisplayName("Mutter-Key")>
    <Description("Feld: aere_mut. F_12_45_9000_1")>
    Property MotherKey As String

    <DisplayName("Kostenart für den kalkulatorischen Zins")>
    <Description("Feld: aere_kar2")>
    Property CostForImputedInterest As String

    <DisplayName("Kostenstelle für den kalkulatorischen Zins")>
    <Description("Feld: aere_kst2")>
    Property CostCenterForImputedInterest As String

    <DisplayName("Kostenträger für den kalkulatorischen Zins")>
    <Description("Feld: aere_ktr2")>
    Property ProfitCenterForImputedInterest As String

    <DisplayName("Methode für den kalkulatorischen Zins")>
    <Description("Feld: aere_met2")>
    Property MethodForImputedInterest As String

    ''' <summary>
    ''' Despite its name, this holds the 0/1 flag for whether the event fulfils the order, not a
    ''' number.
    ''' </summary>
    <DisplayName("Ereignis erfüllt Auftrag")>
    <Description("Feld: aere_er. ""1=true; 0=false""")>
    Property EventNr As Integer

    <DisplayName("Key zu anl_lnk")>
    <Description("Feld: aere_lnk. 15648")>
    Property KeyToAnl As Integer

    ' Periodendatum
    <DisplayName("Periodendatum")>
    <Description("Feld: aere_dathau. 15.09.1990")>
    Property PeriodDate As DateTime

    ' Angehängte Datei
    <DisplayName("Angehängte Datei")>
    <Description("Feld: aere_zus. ""1=true; 0=false""")>
    Property AttachedFile As Integer

    ' Ereignisdatum
    <DisplayName("Ereignisdatum")>
    <Description("Feld: aere_dat. 15.09.1990")>
    Property DocumentDate As Date

    ''' <summary>
    ''' This holds 0 or 1, the original aauf_datx of the changed plan, not a date.
    ''' </summary>
    <DisplayName("Ursp. Aauf_datx des geänderten Plans")>
    <Description("Feld: aere_datxori. 0 oder 1")>
    Property PlanNrForRevisiedDate As Integer

    ''' <summary>
    ''' This is a read-only link to the Application object, and each of these interfaces declares
    ''' the same member.
    ''' </summary>
    ReadOnly Property Application As Application

#End Region

End Interface
