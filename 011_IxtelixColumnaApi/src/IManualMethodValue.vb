' Declares the COM-visible record for one user-entered depreciation value, tied to an asset, a
' plan number, a depreciation method number and a year. IManualMethodValues.ItemByUk finds a
' record by exactly those four fields. Key and Id are read-only. Amount carries the value and
' AmountLocked marks it as fixed.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>Manual Method Values to manage unique values per asset plan year and depreciation methode id in runtime.</summary>
<ComVisible(True)>
<Guid("D18A39FA-70DC-4F87-A8F7-57E38FDD9279")>
Public Interface IManualMethodValue

    <DisplayName("Key")>
    <Description("Feld: mmv_key. Eindeutiger Schlüssel")>
    ReadOnly Property Key As String

    ''' <summary>
    ''' Id is a running number per client, so it is unique only within one client.
    ''' </summary>
    <DisplayName("Nummer")>
    <Description("Feld: mmv_Id. Fortlaufende Nummer pro Mandant")>
    ReadOnly Property Id As Integer

    <DisplayName("Asset Id")>
    <Description("Feld: mmv_AssetId. Eindeutige Nummer der Anlage aus der Tabelle anl_str Spalte astr_num")>
    Property AssetId As Integer

    ''' <summary>
    ''' A plan number, not the string Key of the plan.
    ''' </summary>
    <DisplayName("Plan Id")>
    <Description("Feld: mmv_PlanId. Abschreibungsplan-Nummer anl_auf.aauf_num")>
    Property PlanId As Integer

    <DisplayName("Depreciation Method Id")>
    <Description("Feld: mmv_DepreciationMethodId. Abschreibungsmethoden-Nummer anl_abs.aabs_num")>
    Property DepreciationMethodId As Integer

    ''' <summary>
    ''' Counts depreciation years from 1 (first year, second year), not calendar years.
    ''' </summary>
    <DisplayName("Jahr-Nummer")>
    <Description("Feld: mmv_Year. 1., 2. es Abschreibungsjahr")>
    Property Year As Integer

    ''' <summary>
    ''' Holds either an absolute amount or a percentage for that year. No member of this record says
    ''' which.
    ''' </summary>
    <DisplayName("Amount")>
    <Description("Feld: mmv_Amount. Abzuschreibender Betrag oder in Prozent für das angegebene Jahr")>
    Property Amount As Double

    ''' <summary>
    ''' An Integer flag where 1 means locked because depreciation bookings already exist for the
    ''' value.
    ''' </summary>
    <DisplayName("AmountLocked")>
    <Description("Feld: mmv_AmountLocked. Gibt an ob der Wert gesperrt ist weil Abschreibungsbuchungen vorhanden sind. 1=Gesperrt")>
    Property AmountLocked As Integer

#Region "Object Properties"
    ReadOnly Property Application() As Columna.Api.Application
#End Region

End Interface
