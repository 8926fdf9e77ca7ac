' Declares the COM-visible collection of depreciation plans from the table named in its
' Description. Plans can be reached by position, by primary key, or by the Type, AssetId and Id
' triple, and the collection has Add, Remove, Requery and Save.
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ComVisible(True)>
<Guid("FC0C955B-B093-4196-9F9F-8B868468AA09")>
<Description("Tabelle: anl_auf")>
Public Interface IDepreciationPlans

    <System.Runtime.CompilerServices.IndexerName("Item")>
    Default ReadOnly Property Item(ByVal index As Integer) As DepreciationPlan
    ReadOnly Property Count() As Integer

    ReadOnly Property Application() As Columna.Api.Application

    Sub Add(ByVal depreciationPlan As DepreciationPlan)
    Sub Remove(ByVal depreciationPlan As DepreciationPlan)

    Function ItemByPk(ByVal pkValue As String) As DepreciationPlan
    ''' <summary>
    ''' The three arguments correspond to the Type, AssetId and Id properties of IDepreciationPlan.
    ''' </summary>
    Function ItemByUk(ByVal type As BookingEventType, ByVal assetId As Integer, ByVal id As Integer) As DepreciationPlan
    Sub Requery()
    Function Save() As Boolean
    Function GetEnumerator() As System.Collections.IEnumerator

End Interface
