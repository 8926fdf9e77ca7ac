Imports System.ComponentModel
Imports System.Runtime.InteropServices

''' <summary>
''' The Guid and the declaration order define this interface for COM clients, so keep both. The
''' display name of Type lists 1 to 3 for group, location and org unit, the same numbers as
''' TreeType.Group, Location and OrgUnit. Its 0, however, means an asset, not TreeType.None. Each of
''' the three trees has its own parent key (ParentGroupKey, ParentPlaceKey, ParentOrgUnitKey) and
''' its own sort number (Order1 to Order3). A unit can therefore sit in a different place in each
''' tree. Key is a string and Id an integer, and both are read-only here.
''' </summary>
<Guid("222774b9-ad0e-441c-a492-c7db704854d7")>
<ComVisible(True)>
Public Interface IOrganizationalUnit

#Region " Properties "

    ''' <summary>
    ''' Feld: astr_key. 12_2_55
    ''' </summary>
    <DisplayName("Key")>
    <Description("Feld: astr_key. 12_2_55")>
    ReadOnly Property Key() As String

    ''' <summary>
    ''' Feld: astr_str. 55
    ''' </summary>
    <DisplayName("Anlagestruktur-Nummer")>
    <Description("Feld: astr_str. 55")>
    ReadOnly Property Id() As Integer

    ''' <summary>
    ''' Feld: astr_bez. Snackautomat
    ''' </summary>
    <DisplayName("Anlagestruktur-Bezeichnung")>
    <Description("Feld: astr_bez. Snackautomat")>
    Property Name() As String

    ''' <summary>
    ''' Feld: astr_tv. 2
    ''' </summary>
    <DisplayName("TV-Typ (0=Anlage, 1=Gruppe, 2=Stao., 3=Org.)")>
    <Description("Feld: astr_tv. 2")>
    Property Type() As Integer

    ''' <summary>
    ''' Feld: astr_typ. 1 [anl_typ]
    ''' </summary>
    <DisplayName("Anlagetyp-Nummer")>
    <Description("Feld: astr_typ. 1 [anl_typ]")>
    Property SubType() As Integer

    ''' <summary>
    ''' Feld: astr_lev. 2
    ''' </summary>
    <DisplayName("TV-Level")>
    <Description("Feld: astr_lev. 2")>
    Property Level() As Integer

    ''' <summary>
    ''' Feld: astr_vat_1
    ''' </summary>
    <DisplayName("Vater-Anlage Gruppen-Tree")>
    <Description("Feld: astr_vat_1")>
    Property ParentGroupKey() As String

    ''' <summary>
    ''' Feld: astr_vat_2
    ''' </summary>
    <DisplayName("Vater-Anlage Standort-Tree")>
    <Description("Feld: astr_vat_2")>
    Property ParentPlaceKey() As String

    ''' <summary>
    ''' Feld: astr_vat_3
    ''' </summary>
    <DisplayName("Vater-Anlage Org.-Tree")>
    <Description("Feld: astr_vat_3")>
    Property ParentOrgUnitKey() As String

    ''' <summary>
    ''' Feld: astr_flag. "1=expanded; 0=collapsed"
    ''' </summary>
    <DisplayName("Treeview (expanded od. collapsed)")>
    <Description("Feld: astr_flag. ""1=expanded; 0=collapsed""")>
    Property Expanded() As Boolean

    ''' <summary>
    ''' Feld: astr_pic. Anlage: 3=Rot, 7=Grün, 21=Gelb, 25=Blau ; Subanlage: 5=Rot, 9=Grün, 23=Gelb, 27=Blau ; 11 = Gruppe, 13 = Standort, 15 = Org. Einheit
    ''' </summary>
    <DisplayName("Index des TV-Pictures")>
    <Description("Feld: astr_pic. Anlage: 3=Rot, 7=Grün, 21=Gelb, 25=Blau ; Subanlage: 5=Rot, 9=Grün, 23=Gelb, 27=Blau ; 11 = Gruppe, 13 = Standort, 15 = Org. Einheit")>
    Property IconIndex() As Integer

    ''' <summary>
    ''' Feld: astr_chi. "0=false; 1=true"
    ''' </summary>
    <DisplayName("Children vorhanden?")>
    <Description("Feld: astr_chi. ""0=false; 1=true""")>
    Property HasChildren() As Boolean

    ''' <summary>
    ''' Feld: astr_sort. 1501
    ''' </summary>
    <DisplayName("Sort Gruppen-TV (nach Usereingabe)")>
    <Description("Feld: astr_sort. 1501")>
    Property Order1() As Integer

    ''' <summary>
    ''' Feld: astr_sort2. 1501
    ''' </summary>
    <DisplayName("Sort Standort-TV (alphanum.)")>
    <Description("Feld: astr_sort2. 1501")>
    Property Order2() As Integer

    ''' <summary>
    ''' Feld: astr_sort3. 1501
    ''' </summary>
    <DisplayName("Sort Org.-TV (alphanum.)")>
    <Description("Feld: astr_sort3. 1501")>
    Property Order3() As Integer

    ''' <summary>
    ''' Feld: astr_lokal. Raum 123
    ''' </summary>
    <DisplayName("Lokalität der Anlage/Subanlage (Raum-Bez.)")>
    <Description("Feld: astr_lokal. Raum 123")>
    Property CostCenterManager() As String

    ''' <summary>
    ''' Feld: astr_obo. 1010
    ''' </summary>
    <DisplayName("Key (akpl_key) der Obolus-Kostenstelle (zu astr_org)")>
    <Description("Feld: astr_obo. 1010")>
    Property CostProfitCenter() As String

    ''' <summary>
    ''' Application is the last member. New members belong after it so that existing COM vtable
    ''' slots keep their positions.
    ''' </summary>
    ReadOnly Property Application() As Application

#End Region

End Interface
