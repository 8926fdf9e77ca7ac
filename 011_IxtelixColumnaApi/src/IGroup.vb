' Declares the COM-visible record for one node of the asset structure table, the anl_str table
' that ILocation also maps. Type tells asset, group, location and org-unit nodes apart. A node
' sits in three trees at once, so it has a parent key and a sort value for each: ParentGroupKey
' with Order1, ParentPlaceKey with Order2 and ParentOrgUnitKey with Order3. Expanded, IconIndex
' and HasChildren store tree-view display state in the row itself. The sample Key 12_2_55 contains
' the sample Type 2 and Id 55.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' The Guid differs from ILocation's even though the members are the same, so COM treats the two as
''' separate interfaces.
''' </summary>
<ComVisible(True)>
<Guid("99118DFA-AF53-4AE4-AD8C-9E3C4CD64814")>
Public Interface IGroup

    <DisplayName("Key")> _
    <Description("Feld: astr_key. 12_2_55")> _
    ReadOnly Property Key() As String

    <DisplayName("Anlagestruktur-Nummer")> _
    <Description("Feld: astr_str. 55")> _
    ReadOnly Property Id() As Integer

    <DisplayName("Anlagestruktur-Bezeichnung")> _
    <Description("Feld: astr_bez. Snackautomat")> _
    Property Name() As String


    ''' <summary>
    ''' The DisplayName lists the allowed codes 0 to 3. Type selects which tree the node belongs to
    ''' as its own kind.
    ''' </summary>
    <DisplayName("TV-Typ (0=Anlage, 1=Gruppe, 2=Stao., 3=Org.)")> _
    <Description("Feld: astr_tv. 2")> _
    Property Type() As Integer


    <DisplayName("Anlagetyp-Nummer")> _
    <Description("Feld: astr_typ. 1 [anl_typ]")> _
    Property SubType() As Integer


    <DisplayName("TV-Level")> _
    <Description("Feld: astr_lev. 2")> _
    Property Level() As Integer


    <DisplayName("Vater-Anlage Gruppen-Tree")> _
    <Description("Feld: astr_vat_1")> _
    Property ParentGroupKey() As String


    <DisplayName("Vater-Anlage Standort-Tree")> _
    <Description("Feld: astr_vat_2")> _
    Property ParentPlaceKey() As String


    <DisplayName("Vater-Anlage Org.-Tree")> _
    <Description("Feld: astr_vat_3")> _
    Property ParentOrgUnitKey() As String


    ''' <summary>
    ''' The column stores 1 or 0, but the property exposes it as a Boolean.
    ''' </summary>
    <DisplayName("Treeview (expanded od. collapsed)")> _
    <Description("Feld: astr_flag. ""1=expanded; 0=collapsed""")> _
    Property Expanded() As Boolean


    ''' <summary>
    ''' Valid values are the fixed list in the description, with separate codes for assets and
    ''' sub-assets in each colour and for groups, locations and org units.
    ''' </summary>
    <DisplayName("Index des TV-Pictures")> _
    <Description("Feld: astr_pic. Anlage: 3=Rot, 7=Grün, 21=Gelb, 25=Blau ; Subanlage: 5=Rot, 9=Grün, 23=Gelb, 27=Blau ; 11 = Gruppe, 13 = Standort, 15 = Org. Einheit")> _
    Property IconIndex() As Integer


    <DisplayName("Children vorhanden?")> _
    <Description("Feld: astr_chi. ""0=false; 1=true""")> _
    Property HasChildren() As Boolean


    ''' <summary>
    ''' Order1 holds a user-defined sequence. Order2 and Order3 are alphanumeric sort values for the
    ''' location and org-unit trees.
    ''' </summary>
    <DisplayName("Sort Gruppen-TV (nach Usereingabe)")> _
    <Description("Feld: astr_sort. 1501")> _
    Property Order1() As Integer


    <DisplayName("Sort Standort-TV (alphanum.)")> _
    <Description("Feld: astr_sort2. 1501")> _
    Property Order2() As Integer


    <DisplayName("Sort Org.-TV (alphanum.)")> _
    <Description("Feld: astr_sort3. 1501")> _
    Property Order3() As Integer

#Region "Object Properties"
    ReadOnly Property Application() As Columna.Api.Application
#End Region

End Interface
