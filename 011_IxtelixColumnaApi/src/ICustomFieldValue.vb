' Declares one stored value of a custom field for one asset structure. The pair AttachmentId and
' CustomFieldId identifies the value, and the sample key 1_456_23 carries both of their samples.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Werte der Eingabefelder
''' Tabelle: anl_inv
''' Primary key [ainv_key]. 
''' </summary>
<ComVisible(True)>
<Guid("C9BD593E-1AFB-4A4A-8898-2E8561589AFA")>
Public Interface ICustomFieldValue

#Region "Properties"

    <DisplayName("Key")>
    <Description("Feld: ainv_key. 1_456_23")>
    ReadOnly Property Key As String

    ''' <summary>
    ''' This holds the structure number astr_str, not an attachment number.
    ''' </summary>
    <DisplayName("Anlagestruktur-Nummer (astr_str)")>
    <Description("Feld: ainv_str. 456")>
    Property AttachmentId As Integer

    <DisplayName("Eingabefeld-Nummer (ainvdef_num)")>
    <Description("Feld: ainv_num. 23")>
    Property CustomFieldId As Integer

    ''' <summary>
    ''' Only the property that matches the field's Type code carries the value; the other three are
    ''' not meant for that field.
    ''' </summary>
    <DisplayName("Eingabewert wenn Typ (ainvdef_typ) =1 (String)")>
    <Description("Feld: ainv_wertstr. rund")>
    Property InputValueString As String

    <DisplayName("Eingabewert wenn Typ (ainvdef_typ) =2 (Long)")>
    <Description("Feld: ainv_wertlong. 45678")>
    Property InputValueInteger As Integer

    <DisplayName("Eingabewert wenn Typ (ainvdef_typ) =3 (Single)")>
    <Description("Feld: ainv_wertdbl. 1456.7867")>
    Property InputValueDouble As Double

    <DisplayName("Eingabewert wenn Typ (ainvdef_typ) =4 (Datetime)")>
    <Description("Feld: ainv_wertdatetime. 12.04.2001")>
    Property InputValueDateTime As DateTime

    ReadOnly Property Application As Application

#End Region

End Interface
