Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>Manual Method Values to mange unique values per asset, depreciation plan, year and depreciation method id over runtime.</summary>
<ComVisible(True)>
<Guid("D18A39FA-70DC-4F87-A8F7-57E38FDD9282")>
<Description("Tabelle: ManualMethodValues. Speichert die benutzerdefinierten Abschreibungswerte pro Plan, Anlage und Jahr.")>
Public Interface IManualMethodValues

    ''' <summary>
    ''' The default member looks up by Id, while Item takes the zero-based position. Values(0)
    ''' and Values.Item(0) are therefore different lookups.
    ''' </summary>
    <System.Runtime.CompilerServices.IndexerName("ItemById")>
    Default ReadOnly Property ItemById(ByVal id As Integer) As ManualMethodValue

    ''' <summary>This item can be used in asset manager forms, like one asset item has assigned only one item for every plan and year.</summary>
    ''' <param name="planId">An unique plan id that must be greater 0. The property DepreciationPlan.Id must not be used as plan id. Use the property AssetItem.PlanId instead.</param>
    ReadOnly Property ItemByPlanIdAndYear(ByVal planId As Integer, ByVal year As Integer) As ManualMethodValue

    ''' <summary>If you want to be sure that the collection contains the correct data, the data will be loaded again from database into the collection.</summary>
    Sub Refresh()

    ''' <summary>Accesses an element in the collection by the zero-based index. Example: Parent.Item(0) collects the first element of the collection.</summary>
    ReadOnly Property Item(ByVal index As Integer) As ManualMethodValue
    ReadOnly Property Count() As Integer

    Overloads ReadOnly Property Application() As Columna.Api.Application

    Sub Add(ByVal manualMethodValue As ManualMethodValue)
    Sub Remove(ByVal manualMethodValue As ManualMethodValue)

    Function ItemByPk(ByVal pkValue As Integer) As ManualMethodValue
    ''' <summary>
    ''' A value is identified by asset, plan, depreciation method and year together, so ItemByUk
    ''' needs all four.
    ''' </summary>
    Function ItemByUk(ByVal assetId As Integer, ByVal planId As Integer, ByVal depreciationMethodId As Integer, ByVal year As Integer) As ManualMethodValue
    Sub Requery()
    Function Save() As Boolean
    Function GetEnumerator() As System.Collections.IEnumerator

End Interface
