' Describes one node of the asset structure as exposed over COM. Each member names its astr_
' column in the Description, and Type says whether the node is an asset, group, location or org
' unit. Three parallel value sets exist: the column suffixes map 1 to Anbu, 2 to Fibu and 3 to
' Bebu (wer1/rest1, wer2/rest2, wer3/rest3). There are also three trees (group, location and org
' unit), and each has its own sort field and parent key. Apart from Application, only Key and Id
' are read-only; callers can set every other member.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

#Region "Interface IAsset"

''' <summary>
''' Tabelle: anl_str. Beschreibt den Anlagespiegel. Gehört zu einem Mandant und Geschäftsjahr. 
''' </summary>
<ComVisible(True)>
<Guid("64BC1308-E056-4205-9E07-83779A443A5F")>
Public Interface IAsset

    Property Status As AssetStatus

    <DisplayName("Key")>
    <Description("Feld: astr_key. 12_2_55")>
    ReadOnly Property Key() As String

    <DisplayName("Datum des Anbu-Restwerts (=veränderlich)")>
    <Description("Feld: astr_rdatanbu. 04.04.1986")>
    Property AnbuDate() As DateTime

    <DisplayName("Datum des Fibu-Restwerts (=veränderlich)")>
    <Description("Feld: astr_rdatfibu. 04.04.1986")>
    Property FibuDate() As DateTime

    <DisplayName("Datum des Bebu-Restwerts (=veränderlich)")>
    <Description("Feld: astr_rdatbebu. 04.04.1986")>
    Property BebuDate() As DateTime

    <DisplayName("Referenzkey für Historische Differenzbuchung Anbu")>
    <Description("Feld: astr_hiskeyanbu")>
    Property AnbuHistKey() As String

    <DisplayName("Referenzkey für Historische Differenzbuchung Fibu")>
    <Description("Feld: astr_hiskeyfibu")>
    Property FibuHistKey() As String

    <DisplayName("Referenzkey für Historische Differenzbuchung Kore")>
    <Description("Feld: astr_hiskeybebu")>
    Property BebuHistKey() As String

    <DisplayName("Inventarnummerschemakey")>
    <Description("Feld: astr_invsche. 2_1")>
    Property InventoryNrKey() As String

    <DisplayName("Inventarnummerschema Modus")>
    <Description("Feld: astr_invmod. 1= Nur Schema 2 = Manuelle eingabe 3 = Gemischt")>
    Property InventoryNrMode() As Integer

    <DisplayName("Anlagestruktur-Nummer")>
    <Description("Feld: astr_str. 55")>
    ReadOnly Property Id() As Integer

    <DisplayName("Anlagestruktur-Bezeichnung")>
    <Description("Feld: astr_bez. Snackautomat")>
    Property Name() As String

    <DisplayName("Description")>
    <Description("Feld: astr_Description. Beschreibung / Bemerkungen / Memos")>
    Property Description() As String

    <DisplayName("Treeview (expanded od. collapsed)")>
    <Description("Feld: astr_flag. ""1=expanded; 0=collapsed""")>
    Property Expanded() As Boolean

    <DisplayName("Index des TV-Pictures")>
    <Description("Feld: astr_pic. Anlage: 3=Rot, 7=Grün, 21=Gelb, 25=Blau ; Subanlage: 5=Rot, 9=Grün, 23=Gelb, 27=Blau ; 11 = Gruppe, 13 = Standort, 15 = Org. Einheit")>
    Property IconIndex() As Integer

    <DisplayName("Children vorhanden?")>
    <Description("Feld: astr_chi. ""0=false; 1=true""")>
    Property HasChildren() As Boolean

    <DisplayName("TV-Typ (0=Anlage, 1=Gruppe, 2=Stao., 3=Org.)")>
    <Description("Feld: astr_tv. 2")>
    Property Type() As Integer

    <DisplayName("Anlagetyp-Nummer")>
    <Description("Feld: astr_typ. 1 [anl_typ]")>
    Property SubType() As Integer

    <DisplayName("Anlage-Gruppenkey (2.Level)")>
    <Description("Feld: astr_gnr. 12_1_3245 [astr_key]")>
    Property GroupKey As String

    <DisplayName("Anlage-Untergruppenkey (3.Level)")>
    <Description("Feld: astr_gnr2. 12_1_3245 [astr_key]")>
    Property SubGroupKey As String

    <DisplayName("Standort-Key")>
    <Description("Feld: astr_sta. 1_2_34")>
    Property PlaceKey() As String

    <DisplayName("Sub-Standort-Key")>
    <Description("Feld: astr_substa. 1_2_38")>
    Property SubPlaceKey() As String

    <DisplayName("Org.einheits-Key")>
    <Description("Feld: astr_org. 1_3_39")>
    Property OrgUnitKey() As String

    <DisplayName("Sub-Org.einheits-Key")>
    <Description("Feld: astr_suborg. 1_3_53")>
    Property SubOrgUnitKey() As String

    <DisplayName("Inventar-Nummer")>
    <Description("Feld: astr_inv. d_120698107065")>
    Property InventoryNumber() As String

    <DisplayName("Versicherungsnummer")>
    <Description("Feld: astr_ver. 1324-233")>
    Property PolicyNumber() As String

    <DisplayName("""1=versichert; 2=n. versichert""")>
    <Description("Feld: astr_fver. 1")>
    Property Insured() As Boolean

    <DisplayName("Seriennummer der Anlage")>
    <Description("Feld: astr_ser. 71622")>
    Property SerialNumber() As String

    <DisplayName("Lokalität der Anlage/Subanlage (Raum-Bez.)")>
    <Description("Feld: astr_lokal. Raum 123")>
    Property UserDefined() As String

    <DisplayName("Kaufdatum der Anlage")>
    <Description("Feld: astr_datkauf. 22.07.1945")>
    Property PurchaseDate() As DateTime

    <DisplayName("Serialnr. des Kaufdatums (long)")>
    <Description("Feld: astr_dat1. 300456")>
    Property PurchaseDateLong() As Integer

    <DisplayName("Datum des Anfangswerts (=konstant)")>
    <Description("Feld: astr_dat6. 04.04.1986")>
    Property DateOfStartValue() As DateTime

    <DisplayName("Ausgangswert für Anbu")>
    <Description("Feld: astr_wer1. 900'000.00")>
    Property AnbuInitialValue() As Double

    <DisplayName("Ausgangswert für Fibu")>
    <Description("Feld: astr_wer2. 700'000.00")>
    Property FibuInitialValue() As Double

    <DisplayName("Auisgangswert für Bebu")>
    <Description("Feld: astr_wer3. 700'000.00")>
    Property BebuInitialValue() As Double

    <DisplayName("Kaufpreis")>
    <Description("Feld: astr_kaufp. 150'000.00")>
    Property PurchasePrice() As Double

    <DisplayName("Verkehrswert")>
    <Description("Feld: astr_verkw. 1'050'000.00")>
    Property MarketValue() As Double

    <DisplayName("Versicherungswert")>
    <Description("Feld: astr_versw. 130'000.00")>
    Property InsuranceValue() As Double

    <DisplayName("Datum der Anlagenrestwerts (=veränderlich)")>
    <Description("Feld: astr_anfdat. 05.09.1984")>
    Property DateOfResidualValue() As DateTime

    <DisplayName("Restwert für Anlagenbuchhaltung")>
    <Description("Feld: astr_rest1. 100'000.00")>
    Property AnbuResidualValue() As Double

    <DisplayName("Um Wertvermind. vermind. Anfangswert (Anbu)")>
    <Description("Feld: astr_restk1. 20'000.00")>
    Property AnbuImpairmentStartValue() As Double

    <DisplayName("Der historische Anfangswert der Abschr. Anbu")>
    <Description("Feld: astr_rests1. 120'000.00")>
    Property AnbuHistoricalStartValue() As Double

    <DisplayName("Restwert für Sesam Fibu")>
    <Description("Feld: astr_rest2. 200'000.00")>
    Property FibuResidualValue() As Double

    <DisplayName("Um Wertvermind. vermind. Anfangswert (Fibu)")>
    <Description("Feld: astr_restk2. 50'000.00")>
    Property FibuImpairmentStartValue() As Double

    <DisplayName("Der historische Anfangswert der Abschr. Fibu")>
    <Description("Feld: astr_rests2. 250'000.00")>
    Property FibuHistoricalStartValue() As Double

    <DisplayName("Restwert für Bebu")>
    <Description("Feld: astr_rest3. 200'000.00")>
    Property BebuResidualValue() As Double

    <DisplayName("Um Wertvermind. vermind. Anfangswert (Bebu)")>
    <Description("Feld: astr_restk3. 50'000.00")>
    Property BebuImpairmentStartValue() As Double

    <DisplayName("Der historische Anfangswert der Abschr. Kore")>
    <Description("Feld: astr_rests3. 250'000.00")>
    Property BebuHistoricalStartValue() As Double

    <DisplayName("Abschreibung hier zugelassen")>
    <Description("Feld: astr_zugelass. 1 = true, 0 = false")>
    Property DepreciationActive() As Boolean

    <DisplayName("TV-Level")>
    <Description("Feld: astr_lev. 2")>
    Property Level() As Integer

    ''' <summary>
    ''' Order1, Order2 and Order3 sort the group, location and org-unit trees respectively. They
    ''' pair with ParentGroupKey, ParentPlaceKey and ParentOrgUnitKey, so a node has an independent
    ''' position and parent in each tree.
    ''' </summary>
    <DisplayName("Sort Gruppen-TV (nach Usereingabe)")>
    <Description("Feld: astr_sort. 1501")>
    Property Order1() As Integer

    <DisplayName("Sort Standort-TV (alphanum.)")>
    <Description("Feld: astr_sort2. 1501")>
    Property Order2() As Integer

    <DisplayName("Sort Org.-TV (alphanum.)")>
    <Description("Feld: astr_sort3. 1501")>
    Property Order3() As Integer

    <DisplayName("Vater-Anlage Gruppen-Tree")>
    <Description("Feld: astr_vat_1")>
    Property ParentGroupKey() As String

    <DisplayName("Vater-Anlage Standort-Tree")>
    <Description("Feld: astr_vat_2")>
    Property ParentPlaceKey() As String

    <DisplayName("Vater-Anlage Org.-Tree")>
    <Description("Feld: astr_vat_3")>
    Property ParentOrgUnitKey() As String

    ''' <summary>
    ''' Returns the concrete Application class rather than IApplication, so implementers must return
    ''' that class.
    ''' </summary>
    ReadOnly Property Application As Application


End Interface

#End Region
