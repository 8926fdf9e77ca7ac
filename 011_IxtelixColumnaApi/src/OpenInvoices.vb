' Holds a collection of OpenInvoice rows from the OpenInvoices table, built on the Dal.Table base
' with constructors for the whole table, a filter and sort, one asset's rows, a given collection
' or a deferred list function. Lookups scan the loaded items in order and return the first match:
' ItemById, ItemByKey and Exists ignore case, while ItemByPk and ItemByUk use exact Object.Equals
' on Id. HasDepreciation instead queries the database through a SQL text the AnlDataSet provides.
' The interface members forward to the base class so that COM clients reach the same behaviour.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.Columna.Dal.AnlDataSetTableAdapters
Imports Ixtelix.Ces
Imports Ixtelix.Columna.Dal
Imports Ixtelix.Core
Imports Ixtelix.Data

''' <summary>
''' Tabelle: OpenInvoices. Speichert die gefundenen OP aus der Fibu und den Status ob übernommen wird, wurde oder nicht.
''' </summary>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(IOpenInvoices))>
<Guid("AB42A68C-E4F9-4BB4-B31E-CAB30DF21B97")>
<DisplayName("OpenInvoices")>
<Description("Tabelle: OpenInvoices. Speichert die gefundenen OP aus der Fibu und den Status ob übernommen wird, wurde oder nicht.")>
<GridEditable(False)>
<EntityClassMetadata(TableName:="OpenInvoices", DataTableName:="OpenInvoices", FilteringOnServer:=False, ConflictOption:=ConflictOption.OverwriteChanges)>
Public Class OpenInvoices
    Inherits Dal.Table(Of OpenInvoice, Application)
    Implements IOpenInvoices

#Region "--- Constructors ------------------------------"
    ''' <summary>
    ''' Builds the table from an existing sequence of OpenInvoice objects.
    ''' </summary>
    Public Sub New(ByVal parent As Application, ByVal collection As IEnumerable(Of OpenInvoice))
        MyBase.New(parent, collection)
    End Sub

    Friend Sub New(parent As Application, asset As Asset)
        ' For an asset with Id 17 the filter becomes "AssetId = 17", with no parameters and no
        ' sort. A Nothing asset throws a NullReferenceException at asset.Id.
        MyBase.New(parent, New Object() {}, "AssetId = " & asset.Id.ToString(), "")
    End Sub
#End Region

#Region "--- Methods ------------------------------"
    ''' <summary>
    ''' Das Objekt mit der angegebenen Nummer finden (wenn nicht vorhanden dann "Nothing" zurück).
    ''' </summary>
    ''' <param name="id">Eindeutige Nummer des gesuchten Objekts</param>
    ''' <returns>Das gesuchte Objekt</returns>
    Public ReadOnly Property ItemById(ByVal id As String) As OpenInvoice Implements IOpenInvoices.ItemById
        Get
            ' Case-insensitive linear search; see FindById.
            Return Me.FindById(id)
        End Get
    End Property

    ''' <summary>
    ''' Das Objekt mit dem angegebenen Key finden (wenn nicht vorhanden dann "Nothing" zurück).
    ''' </summary>
    ''' <param name="key">Schlüssel der gesuchten Zeile</param>
    ''' <returns>Die gesuchte Zeile</returns>
    Public ReadOnly Property ItemByKey(ByVal key As String) As OpenInvoice Implements IOpenInvoices.ItemByKey
        Get
            ' Case-insensitive linear search; see FindByKey.
            Return Me.FindByKey(key)
        End Get
    End Property


    Public Function HasDepreciation(assetKey As String) As Boolean
        ' Whitespace-only keys are rejected with the same ArgumentNullException as Nothing.
        If (assetKey Is Nothing OrElse String.IsNullOrWhiteSpace(assetKey)) Then Throw New ArgumentNullException("assetKey")
        ' The SQL text is looked up by table name and the method name "HasDepreciation", with
        ' assetKey passed as its argument. The table's DataSet must be an AnlDataSet, or the cast
        ' throws an InvalidCastException.
        Dim sqlStatement As String = CType(Me.DataSet, AnlDataSet).GetSqlStatement(Me.TableName, NameOf(HasDepreciation), {assetKey})
        If (String.IsNullOrWhiteSpace(sqlStatement)) Then Throw New InvalidOperationException("SQL Anweisung nicht gefunden.")
        Dim value As Object = CType(Me.DataSet, AnlDataSet).ExecuteScalar(sqlStatement)
        ' A database NULL counts as no depreciation. A Nothing result converts through CInt to 0
        ' and also yields False.
        If (DBNull.Value.Equals(value)) Then Return False
        ' Any positive count means True, so 3 gives True while 0 or a negative value gives False.
        If (CInt(value) > 0) Then Return True
        Return False
    End Function

#End Region

#Region " Öffentliche Members "

    Public Function Exists(id As String) As Boolean
        ' Nothing or an empty id never matches. Ids are compared ordinally while ignoring case, so
        ' "r-1" finds "R-1".
        If (String.IsNullOrEmpty(id)) Then Return False
        For Each item As OpenInvoice In Me
            If (item.Id.Equals(id, StringComparison.OrdinalIgnoreCase)) Then Return True
        Next
        Return False
    End Function

#End Region

#Region " Private Members "

    ''' <summary>
    ''' Gibt das Object mit dem angegebenen Key zurück, oder <see cref="Nothing"/>, wenn es nicht existiert.
    ''' </summary>
    ''' <param name="key">Key für die Suche</param>
    ''' <returns>Objekt oder <see cref="Nothing"/></returns>
    Private Function FindByKey(key As String) As OpenInvoice
        ' Returns the first match in enumeration order, and Nothing for an empty or missing key.
        If (String.IsNullOrEmpty(key)) Then Return Nothing
        For Each item As OpenInvoice In Me
            If (item.Key.Equals(key, StringComparison.OrdinalIgnoreCase)) Then Return item
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Gibt das Object mit der angegebenen eindeutigen Id zurück, oder <see cref="Nothing"/>, wenn es nicht existiert.
    ''' </summary>
    ''' <param name="id">Id für die Suche</param>
    ''' <returns>Objekt oder <see cref="Nothing"/></returns>
    Private Function FindById(id As String) As OpenInvoice
        ' Returns the first match in enumeration order.
        If (String.IsNullOrEmpty(id)) Then Return Nothing
        For Each item As OpenInvoice In Me
            If (item.Id.Equals(id, StringComparison.OrdinalIgnoreCase)) Then Return item
        Next
        Return Nothing
    End Function

#End Region

    Friend Sub New(ByVal manager As Application)
        MyBase.New(manager)
    End Sub

    Friend Sub New(ByVal manager As Application, ByVal noLoadData As Boolean)
        MyBase.New(manager, noLoadData)
    End Sub


    Friend Sub New(ByVal manager As Application, ByVal filterExpression As String, ByVal sort As String)
        ' The cast of Nothing to Object() selects the base overload that takes a parameter array.
        MyBase.New(manager, CType(Nothing, Object()), filterExpression, sort)
    End Sub


    ''' <summary>
    ''' Same as the previous constructor, with an empty sort.
    ''' </summary>
    Friend Sub New(ByVal manager As Application, ByVal filterExpression As String)
        MyBase.New(manager, CType(Nothing, Object()), filterExpression, "")
    End Sub


    Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of IEnumerable(Of OpenInvoice)), sort As String, sourceList As OpenInvoices)
        ' Passes a function that supplies the items, along with the table they derive from, to the
        ' base class.
        MyBase.New(manager, getList, sort, sourceList)
    End Sub

    Public Sub New(ByVal manager As Application, ByVal getList As Func(Of IEnumerable(Of OpenInvoice)), sourceList As OpenInvoices)
        ' Public form of the previous constructor, with an empty sort.
        MyBase.New(manager, getList, "", sourceList)
    End Sub

#Region " Interface-Members "

    ''' <summary>
    ''' Private, so this is reachable only through the IOpenInvoices interface.
    ''' </summary>
    Private ReadOnly Property IOpenInvoices_Item(ByVal index As Int32) As OpenInvoice Implements IOpenInvoices.Item
        Get
            Return MyBase.Item(index)
        End Get
    End Property

    Private ReadOnly Property IOpenInvoices_Count As Integer Implements IOpenInvoices.Count
        Get
            Return MyBase.Count
        End Get
    End Property

    <Browsable(False)>
    <[ReadOnly](True)>
    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine _
     & "Please use the ""Manager"" property from now on!", False)>
    Public Overloads ReadOnly Property Application() As Application Implements IOpenInvoices.Application
        Get
            ' Obsolete with False, so callers only receive a warning.
            Return MyBase.Manager
        End Get
    End Property

    Private Sub IOpenInvoices_Add(openInvoice As OpenInvoice) Implements IOpenInvoices.Add
        MyBase.Add(openInvoice)
    End Sub

    Private Sub IOpenInvoices_Remove(openInvoice As OpenInvoice) Implements IOpenInvoices.Remove
        MyBase.Remove(openInvoice)
    End Sub

    Public Function ItemByPk(id As String) As OpenInvoice Implements IOpenInvoices.ItemByPk
        ' Unlike ItemById, Object.Equals compares strings exactly, so "ab" does not find "AB". The
        ' count check only returns early for an empty table.
        If (Me.Count <= 0) Then Return Nothing
        Return Me.Where(Function(itm) Object.Equals(itm.Id, id)).FirstOrDefault
    End Function

    Public Function ItemByUk(id As String) As OpenInvoice Implements IOpenInvoices.ItemByUk
        If (Me.Count <= 0) Then Return Nothing
        ' Applies the same exact comparison on Id as ItemByPk.
        Return Me.Where(Function(itm) Object.Equals(itm.Id, id)).FirstOrDefault
    End Function

    Private Sub IOpenInvoices_Requery() Implements IOpenInvoices.Requery
        MyBase.Requery()
    End Sub

    Private Function IOpenInvoices_Save() As Boolean Implements IOpenInvoices.Save
        ' Passes False to the base Save and reports its result unchanged.
        Return MyBase.Save(False)
    End Function

    Private Function IOpenInvoices_GetEnumerator() As IEnumerator Implements IOpenInvoices.GetEnumerator
        Return MyBase.GetEnumerator
    End Function

#End Region

End Class
