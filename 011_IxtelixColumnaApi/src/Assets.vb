' Holds a collection of Asset entities on top of the base Table class and exposes it to COM
' through IAssets. Each lookup scans the loaded items in memory with Where and returns the first
' match, or Nothing if none matches. The private interface members pass straight through to the
' base collection's indexer, Count, Add, Remove, Requery, Save and enumerator. The constructors
' hand the manager, a filter, a sort, or a list delegate with a source collection to the base
' constructors.
Imports System.Collections.ObjectModel
Imports System.Runtime.InteropServices
Imports Ixtelix.Data
Imports Ixtelix.Columna.Dal
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations

''' <summary>
''' Asset collection.
''' </summary>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(IAssets))>
<Guid("8B89BC3D-958D-460C-B546-39DBC4046C6A")>
<DisplayName("Anlagestruktur")>
<Description("Tabelle: anl_str")>
<GridEditable(False)>
<Data.EntityClassMetadata(TableName:="anl_str", DataTableName:="Assets", ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class Assets
    Inherits Columna.Dal.Table(Of Asset, Application)
    Implements IAssets


    Public Shadows ReadOnly Property ItemById(ByVal id As Integer) As Asset Implements IAssets.ItemById
        Get
            ' Scans the items one by one and returns Nothing when no item has this id.
            Return Where(Function(itm) Object.Equals(itm.Id, id)).FirstOrDefault()
        End Get
    End Property


    Public Function Exist(key As String) As Boolean
        ' String.Equals compares ordinally and is case-sensitive. Count() walks the whole sequence
        ' instead of stopping at the first hit. Two Nothing values compare equal, so
        ' Exist(Nothing) is true when any item has no key.
        Return Where(Function(itm) String.Equals(itm.Key, key)).Count() > 0
    End Function

    ''' <summary>
    ''' Liefert ein Element nach seinem Namen zurück.
    ''' </summary>
    ''' <param name="name"></param>
    ''' <returns></returns>
    Public Overloads Function FindByName(name As String) As Asset Implements IAssets.FindByName
        ' When several items share a name, the first in collection order is returned. The
        ' comparison is ordinal and case-sensitive.
        Return Where(Function(itm) String.Equals(itm.Name, name)).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Liefert ein Element nach seinem Key zurück.
    ''' </summary>
    ''' <param name="key"></param>
    ''' <returns></returns>
    Public Function FindByKey(key As String) As Asset Implements IAssets.FindByKey
        ' Uses the same comparison as Exist, so Exist(key) is true exactly when this returns an
        ' item.
        Return Where(Function(itm) String.Equals(itm.Key, key)).FirstOrDefault()
    End Function

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Asset)
        ' Only items flagged IsNew have their Type forced to AssetType.Asset, so items already
        ' loaded keep their stored type. This is set before the base insert runs, so the base sees
        ' the final value.
        If item.IsNew Then
            item.Type = AssetType.Asset
        End If
        MyBase.InsertItem(index, item)
    End Sub


    Protected Overrides Sub RemoveItem(index As Integer)
        MyBase.RemoveItem(index)
    End Sub

#Region "Constructors & destructors"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="Assets"/> class.
    ''' </summary>
    ''' <param name="manager">The manager.</param>
    Friend Sub New(ByVal manager As Application)
        MyBase.New(manager)
    End Sub

    ''' <summary>
    ''' Constructor von <see cref="Assets"/>.
    ''' </summary>
    Friend Sub New(ByVal manager As Application, ByVal noLoadData As Boolean)
        MyBase.New(manager, noLoadData)
    End Sub

    Friend Sub New(manager As Application, filterExpression As String, sort As String)
        ' Passes Nothing for the list delegate, so the collection is defined only by the filter
        ' and the sort.
        MyBase.New(manager, Nothing, filterExpression, sort)
    End Sub

    Friend Sub New(manager As Application, filterExpression As String)
        ' An empty string means no sort order is given.
        MyBase.New(manager, Nothing, filterExpression, "")
    End Sub


    Friend Sub New(manager As Application, getList As Func(Of IEnumerable(Of Asset)), sort As String, sourceList As Assets)
        MyBase.New(manager, getList, sort, sourceList)
    End Sub

    ''' <summary>
    ''' Konstruktor.
    ''' </summary>
    ''' <param name="manager"></param>
    ''' <param name="getList"></param>
    ''' <param name="sourceList"></param>
    Friend Sub New(manager As Application, getList As Func(Of IEnumerable(Of Asset)), sourceList As Assets)
        ' Same as the constructor above, but with an empty sort string.
        MyBase.New(manager, getList, "", sourceList)
    End Sub

#End Region

    Private ReadOnly Property IAssets_Item(index As Integer) As Asset Implements IAssets.Item
        Get
            Return Me(index)
        End Get
    End Property

    Private ReadOnly Property ICollection_Count As Integer Implements IAssets.Count
        Get
            Return Me.Count
        End Get
    End Property

    ''' <summary>
    ''' The False argument makes callers get a compiler warning rather than an error. The property
    ''' only returns Manager.
    ''' </summary>
    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & "Please use the ""Manager"" property from now on!", False)>
    <Browsable(False), [ReadOnly](True)>
    Public Shadows ReadOnly Property Application() As Application Implements IAssets.Application
        Get
            Return Manager
        End Get
    End Property

    Private Sub Collection_Add(item As Asset) Implements IAssets.Add
        Add(item)
    End Sub


    Private Sub Collection_Remove(asset As Asset) Implements IAssets.Remove
        Remove(asset)
    End Sub

    Public Function ItemByPk(id As Integer) As Asset Implements IAssets.ItemByPk
        ' On an empty collection this returns Nothing without running the query. Otherwise it
        ' gives the same result as ItemById.
        Return If(Count > 0, Where(Function(itm) Object.Equals(itm.Id, id)).FirstOrDefault(), Nothing)
    End Function

    Public Function ItemByUk(id As Integer, type As Integer) As Asset Implements IAssets.ItemByUk
        ' VB's And evaluates both comparisons for every item. The first item for which both are
        ' true is returned.
        Return If(Count > 0, Where(Function(itm) Object.Equals(itm.Id, id) And Object.Equals(itm.Type, type)).FirstOrDefault(), Nothing)
    End Function

    Private Sub IAssets_Requery() Implements IAssets.Requery
        Requery()
    End Sub

    Private Function IAssets_Save() As Boolean Implements IAssets.Save
        ' Calls the base Save with False and returns its Boolean result unchanged.
        Return Save(False)
    End Function

    Private Function ICollection_Getenumerator() As System.Collections.IEnumerator Implements IAssets.GetEnumerator
        Return MyBase.GetEnumerator()
    End Function
End Class
