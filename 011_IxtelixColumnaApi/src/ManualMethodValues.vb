' Holds the rows of the ManualMethodValues table as a COM-visible collection and offers lookups
' over them. Each lookup walks the rows currently held in the collection one by one, so it only
' sees what has been loaded or added. The private members named after IManualMethodValues forward
' to the inherited collection and table operations. This lets COM clients reach Add, Remove,
' Requery, Save, Count, indexing and enumeration through the default interface.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.Data

<ComVisible(True), ClassInterface(ClassInterfaceType.None), ComDefaultInterface(GetType(IManualMethodValues)), Guid("85F2EE16-EA62-42E9-A55F-864AD9DC9692")>
<DisplayName("ManualMethodValues")>
<Description("Tabelle: ManualMethodValues. Speichert die benutzerdefinierten Abschreibungswerte pro Plan, Anlage und Jahr.")>
<GridEditable(False)>
<EntityClassMetadata(TableName:="ManualMethodValues", DataTableName:="ManualMethodValues", ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class ManualMethodValues
    Inherits Columna.Dal.Table(Of ManualMethodValue, Columna.Api.Application)
    Implements IManualMethodValues

#Region " Indexers "

    ''' <summary>
    ''' Delegates to FindById, so an id of 0 yields Nothing without scanning; any other id returns
    ''' the first row with that Id, or Nothing.
    ''' </summary>
    Public ReadOnly Property ItemById(ByVal id As Int32) As ManualMethodValue Implements IManualMethodValues.ItemById
        Get
            Return FindById(id)
        End Get
    End Property

    ''' <summary>
    ''' Returns the first row matching both plan and year in collection order, ignoring AssetId and
    ''' DepreciationMethodId. If several assets or methods share a plan and year, only one of them
    ''' is returned. Use ItemByUk when the exact row is needed.
    ''' </summary>
    Public ReadOnly Property ItemByPlanIdAndYear(ByVal planId As Integer, ByVal year As Integer) As ManualMethodValue Implements IManualMethodValues.ItemByPlanIdAndYear
        Get
            For Each itm As ManualMethodValue In Me
                If itm.PlanId = planId And itm.Year = year Then
                    Return itm
                End If
            Next
            Return Nothing
        End Get
    End Property

#End Region

#Region " Find methods "

    ''' <summary>
    ''' An id of 0 is treated as no row and short-circuits to Nothing. Otherwise this is a linear
    ''' scan that stops at the first match.
    ''' </summary>
    Private Function FindById(ByVal id As Int32) As ManualMethodValue
        If id = 0 Then Return Nothing
        For Each itm As ManualMethodValue In Me
            If itm.Id = id Then Return itm
        Next
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Shadows the base Refresh so the interface mapping has a member on this class; it adds no
    ''' behaviour of its own.
    ''' </summary>
    Public Shadows Sub Refresh() Implements IManualMethodValues.Refresh
        MyBase.Refresh()
    End Sub

    Friend Sub New(ByVal manager As Columna.Api.Application)
        MyBase.New(manager)
    End Sub

    Friend Sub New(ByVal manager As Columna.Api.Application, ByVal noLoadData As Boolean)
        MyBase.New(manager, noLoadData)
    End Sub

    Friend Sub New(ByVal manager As Columna.Api.Application, ByVal filterExpression As String, ByVal sort As String)
        MyBase.New(manager, Nothing, filterExpression, sort)
    End Sub

    Friend Sub New(ByVal manager As Columna.Api.Application, ByVal filterExpression As String)
        MyBase.New(manager, Nothing, filterExpression, "")
    End Sub

    Friend Sub New(ByVal manager As Columna.Api.Application, ByVal getList As System.Func(Of IEnumerable(Of ManualMethodValue)), ByVal sort As String, ByVal sourceList As ManualMethodValues)
        MyBase.New(manager, getList, sort, sourceList)
    End Sub

    Friend Sub New(ByVal manager As Columna.Api.Application, ByVal getList As System.Func(Of IEnumerable(Of ManualMethodValue)), ByVal sourceList As ManualMethodValues)
        MyBase.New(manager, getList, "", sourceList)
    End Sub

    ''' <summary>
    ''' Explicit interface members below forward to the inherited indexer and Count so COM callers
    ''' see them on IManualMethodValues.
    ''' </summary>
    Private ReadOnly Property IManualMethodValues_Item(ByVal index As Integer) As ManualMethodValue Implements IManualMethodValues.Item
        Get
            Return Me(index)
        End Get
    End Property

    Private ReadOnly Property IManualMethodValues_Count() As Integer Implements IManualMethodValues.Count
        Get
            Return Count
        End Get
    End Property

    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf &
        "Please use the ""Manager"" property from now on!")>
    <Browsable(False), [ReadOnly](True)>
    Public Shadows ReadOnly Property Application() As Application Implements IManualMethodValues.Application
        Get
            Return MyBase.Manager
        End Get
    End Property

    Private Sub IManualMethodValues_Add(ByVal manualMethodValue As ManualMethodValue) Implements IManualMethodValues.Add
        Add(manualMethodValue)
    End Sub

    Private Sub IManualMethodValues_Remove(ByVal manualMethodValue As ManualMethodValue) Implements IManualMethodValues.Remove
        Remove(manualMethodValue)
    End Sub

    ''' <summary>
    ''' Unlike ItemById, an id of 0 is searched for rather than rejected. An empty collection
    ''' returns Nothing before the query runs.
    ''' </summary>
    Public Function ItemByPk(ByVal id As Int32) As ManualMethodValue Implements IManualMethodValues.ItemByPk
        If Count <= 0 Then Return Nothing
        Return Me.Where(Function(itm) Object.Equals(itm.Id, id)).FirstOrDefault
    End Function

    ''' <summary>
    ''' Matches on all four columns of the unique key. For example, asset 7, plan 2, method 3 and
    ''' year 2020 returns only the row with exactly those values, or Nothing.
    ''' </summary>
    Public Function ItemByUk(ByVal assetId As Int32, ByVal planId As Int32, ByVal depreciationMethodId As Int32, ByVal year As Int32) As ManualMethodValue Implements IManualMethodValues.ItemByUk
        If Count <= 0 Then Return Nothing
        Return Me.Where(Function(itm) Object.Equals(itm.AssetId, assetId) And Object.Equals(itm.PlanId, planId) And Object.Equals(itm.DepreciationMethodId, depreciationMethodId) And Object.Equals(itm.Year, year)).FirstOrDefault
    End Function

    Private Sub IManualMethodValues_Requery() Implements IManualMethodValues.Requery
        Requery()
    End Sub

    Private Function IManualMethodValues_Save() As Boolean Implements IManualMethodValues.Save
        ' The interface Save always passes False to the base Save and returns its result.
        Return Save(False)
    End Function

    Private Function IManualMethodValues_GetEnumerator() As IEnumerator Implements IManualMethodValues.GetEnumerator
        Return Me.GetEnumerator()
    End Function

End Class
