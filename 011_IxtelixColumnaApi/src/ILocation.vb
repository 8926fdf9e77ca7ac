' Declares the COM-visible record for one location node of the shared anl_str asset structure
' table. It has the same members as IGroup, so a change to the row layout has to be made in both
' interfaces. Each node keeps a parent key and sort value per tree (group, location, org unit).
' Type sets the node kind, and Expanded, IconIndex and HasChildren hold tree-view state.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' This Guid is separate from IGroup's, and COM clients bind to it, so it must stay fixed.
''' </summary>
<ComVisible(True)>
<Guid("5F96090D-E865-424D-8FFA-32D7A153FCC7")>
Public Interface ILocation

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
    ''' Code 2 marks a location per the DisplayName, but the property accepts any Integer.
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


    ''' <summary>
    ''' Parent in the location tree. The other two parent keys place the same row in the group and
    ''' org-unit trees.
    ''' </summary>
    <DisplayName("Vater-Anlage Standort-Tree")> _
    <Description("Feld: astr_vat_2")> _
    Property ParentPlaceKey() As String


    <DisplayName("Vater-Anlage Org.-Tree")> _
    <Description("Feld: astr_vat_3")> _
    Property ParentOrgUnitKey() As String


    ''' <summary>
    ''' Persisted as 1/0 and surfaced as Boolean.
    ''' </summary>
    <DisplayName("Treeview (expanded od. collapsed)")> _
    <Description("Feld: astr_flag. ""1=expanded; 0=collapsed""")> _
    Property Expanded() As Boolean


    <DisplayName("Index des TV-Pictures")> _
    <Description("Feld: astr_pic. Anlage: 3=Rot, 7=Grün, 21=Gelb, 25=Blau ; Subanlage: 5=Rot, 9=Grün, 23=Gelb, 27=Blau ; 11 = Gruppe, 13 = Standort, 15 = Org. Einheit")> _
    Property IconIndex() As Integer


    <DisplayName("Children vorhanden?")> _
    <Description("Feld: astr_chi. ""0=false; 1=true""")> _
    Property HasChildren() As Boolean


    <DisplayName("Sort Gruppen-TV (nach Usereingabe)")> _
    <Description("Feld: astr_sort. 1501")> _
    Property Order1() As Integer


    ''' <summary>
    ''' Order2 sorts this node among its siblings in the location tree.
    ''' </summary>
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
