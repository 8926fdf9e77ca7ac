' Declares the definition of one user-defined input field from anl_invdef: its name, value type,
' input limits and display order. The Type code decides which value property of ICustomFieldValue
' holds the data. It also decides which limits apply: the string length for type 1, the numeric
' limits for types 2 and 3, and the date limits for type 4.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Erfasste Eingabefelder (Zusatzfelder)
''' Tabelle: anl_invdef
''' Primary key [ainvdef_key]. 
''' </summary>
<ComVisible(True)>
<Guid("AA189B7C-5B11-40C1-8A62-4B7CACFE52BF")>
Public Interface ICustomField

#Region "Properties"

    <DisplayName("Key")>
    <Description("Feld: ainvdef_key. 1_23")>
    ReadOnly Property Key As String

    <DisplayName("Laufnummer")>
    <Description("Feld: ainvdef_num. 23")>
    ReadOnly Property Id As Integer

    <DisplayName("Bezeichnung des Eingabefeldes")>
    <Description("Feld: ainvdef_bez. Gewicht")>
    Property Name As String

    ''' <summary>
    ''' The sample code 3 means a value is read from InputValueDouble; type 1 uses InputValueString,
    ''' type 2 InputValueInteger and type 4 InputValueDateTime.
    ''' </summary>
    <DisplayName("Typ 1=String, 2=Long, 3=Single, 4=Datetime")>
    <Description("Feld: ainvdef_typ. 3")>
    Property Type As Integer

    <DisplayName("Eingabelänge (nur für Strings)")>
    <Description("Feld: ainvdef_feldl. 35")>
    Property InputLength As Integer

    ''' <summary>
    ''' Read 1 as mandatory; both 0 and a missing value mean optional.
    ''' </summary>
    <DisplayName("Eingabe obligatorisch 1=oblig., 0 oder Null = nicht oblig.")>
    <Description("Feld: ainvdef_eingoblig. 1")>
    Property InputRequired As Integer

    ''' <summary>
    ''' With the sample limits 350.75 and 896.4, a value of 400 lies inside the range and 1000 lies
    ''' outside.
    ''' </summary>
    <DisplayName("Eingabe Untere Grenze (bei Zahlen)")>
    <Description("Feld: ainvdef_lowerlimit. 350.75")>
    Property InputLoverLimit As Double

    <DisplayName("Eingabe Obere Grenze (bei Zahlen)")>
    <Description("Feld: ainvdef_upperlimit. 896.4")>
    Property InputUpperLimit As Double

    <DisplayName("Eingabe Untere Grenze (bei Datum)")>
    <Description("Feld: ainvdef_lowerdate. 01.01.2000")>
    Property DateInputLowerLimit As Date

    <DisplayName("Eingabe Obere Grenze (bei Datum)")>
    <Description("Feld: ainvdef_upperdate. 01.01.2010")>
    Property DateInputUpperLimit As Date

    <DisplayName("Index für die Reihenfolge der Felder")>
    <Description("Feld: ainvdef_index. 200")>
    Property OrderIndex As Integer

    <DisplayName("Entspricht astr_vat_x")>
    <Description("Feld: ainvdef_vat")>
    Property ParentKey As String

    ''' <summary>
    ''' This holds the ainvdef_key of the parent definition, so it has the key form of the sample
    ''' 1_23 rather than an Id.
    ''' </summary>
    <DisplayName("Referenz zu Vatereintrag (Vererbung) ~ainvdef_key")>
    <Description("Feld: ainvdef_ref")>
    Property Reference As String

    ReadOnly Property Application As Application

#End Region

End Interface
