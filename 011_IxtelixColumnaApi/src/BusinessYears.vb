' Holds the business years of table anl_ges as a COM-visible collection built on Dal.Table and
' exposed through IBusinessYears. The client constructor passes the client's Id as the only
' parameter value and sorts newest first by Beginning and then Ending. The filter and list
' constructors that take no sort argument use "Beginning DESC". Every lookup, whether by key, id,
' primary or unique key or date, scans the loaded items in memory and returns the first match or
' Nothing. Item, Count, Add, Remove, Requery, Save and the enumerator are private explicit
' implementations that forward to the base class.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.Data

<ComVisible(True),
 ClassInterface(ClassInterfaceType.None),
 ComDefaultInterface(GetType(IBusinessYears)),
 Guid("A24806BC-C944-4454-A3B3-B8892243F66E")>
<GridEditable(False),
 EntityClassMetadata(DataTableName:="BusinessYears",
                     TableName:="anl_ges",
                     DefaultSort:="Beginning DESC",
                     ConflictOption:=ConflictOption.OverwriteChanges,
                     FilteringOnServer:=False)>
<Description("Tabelle: anl_ges")>
<DisplayName("Geschäftsjahre")>
Public Class BusinessYears
  Inherits Dal.Table(Of BusinessYear, Application)
  Implements IBusinessYears

#Region "Table-Konstruktor muss Implementiert werden"

  Friend Sub New(ByVal app As Application, ByVal client As Client)
    ' client.Id is read directly, so a client must be supplied. Its Id travels to the base as the
    ' single parameter value, and the result is sorted by Beginning descending, with Ending
    ' descending as the tiebreak.
    MyBase.New(app, New Object() {client.Id}, "", "[Beginning] DESC, [Ending] DESC")
  End Sub


#End Region

#Region "IBusinessYears-Members"

  ReadOnly Property ItemByKey(ByVal key As String) As BusinessYear Implements IBusinessYears.ItemByKey
    Get
      Return Me.FindByKey(key)
    End Get
  End Property

  ReadOnly Property ItemById(ByVal id As Integer) As BusinessYear Implements IBusinessYears.ItemById
    Get
      Return Me.FindById(id)
    End Get
  End Property

  ''' <summary>
  ''' Geschäftsjahr finden das zum Stichtag passt
  ''' </summary>
  ''' <param name="searchDate">Stichtag</param>
  ''' <returns>Geschäftsjahr</returns>
  ''' <remarks></remarks>
  Public Function FinByDate(ByVal searchDate As Date) As BusinessYear Implements IBusinessYears.FinByDate
    ' Both bounds count as inside the year, so a date equal to Beginning or to Ending matches. If
    ' two years overlapped, the first one in current order would win; under the default descending
    ' sort that is the one that begins later.
    If Me.Count <= 0 Then Return Nothing
    Return Me.Where(Function(itm) DateTime.Compare(itm.Beginning, searchDate) <= 0 And DateTime.Compare(itm.Ending, searchDate) >= 0 _
              ).FirstOrDefault
  End Function

  Private Function FindByKey(ByVal key As String) As BusinessYear
    ' An empty or Nothing key returns Nothing before the scan, so ToUpperInvariant is never called
    ' on Nothing.
    If String.IsNullOrEmpty(key) Then Return Nothing

    For Each itm As BusinessYear In Me
      ' Matches without regard to letter case by upper-casing both sides with the invariant
      ' culture; a key "ges1" finds "GES1".
      If itm.Key.ToUpperInvariant = key.ToUpperInvariant Then
        Return itm
      End If
    Next
    Return Nothing
  End Function

  Private Function FindById(ByVal id As Integer) As BusinessYear
    ' Performs the same search as ItemByPk, including the early return when the list is empty.
    If Me.Count <= 0 Then Return Nothing
    Return Me.Where(Function(itm) itm.Id = id).FirstOrDefault
  End Function

#End Region

#Region "Konstruktor für JOIN-Filter"

  Friend Sub New(ByVal manager As Application)
    MyBase.New(manager)
  End Sub

  Friend Sub New(ByVal manager As Application, ByVal noLoadData As Boolean)
    MyBase.New(manager, noLoadData)
  End Sub

  ''' <summary>
  ''' The Nothing argument means no parameter values are passed, unlike the client constructor; only
  ''' the filter and the sort shape the selection.
  ''' </summary>
  Friend Sub New(ByVal manager As Application, ByVal filterExpression As String, ByVal sort As String)
    MyBase.New(manager, Nothing, filterExpression, sort)
  End Sub

  Friend Sub New(ByVal manager As Application, ByVal filterExpression As String)
    ' When no sort is given, newest-first by Beginning is used, matching the metadata's
    ' DefaultSort.
    MyBase.New(manager, Nothing, filterExpression, "Beginning DESC")
  End Sub

  Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of IEnumerable(Of BusinessYear)), ByVal sort As String, ByVal sourceList As BusinessYears)
    MyBase.New(manager, getList, sort, sourceList)
  End Sub

  Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of IEnumerable(Of BusinessYear)), ByVal sourceList As BusinessYears)
    ' The list-based overload without a sort argument also defaults to "Beginning DESC".
    MyBase.New(manager, getList, "Beginning DESC", sourceList)
  End Sub

#End Region

#Region "Eigenschaften für Datenbankfilter"

  ''' <summary>
  ''' Item and Count exist only to satisfy IBusinessYears and read straight from the base list.
  ''' </summary>
  Private ReadOnly Property IBusinessYears_Item(ByVal index As Integer) As BusinessYear Implements IBusinessYears.Item
    Get
      Return MyBase.Item(index)
    End Get
  End Property

  Private ReadOnly Property IBusinessYears_Count As Integer Implements IBusinessYears.Count
    Get
      Return MyBase.Count
    End Get
  End Property

  ''' <summary>
  ''' Returns Manager and is marked obsolete in its favour; Shadows hides the base member of the
  ''' same name.
  ''' </summary>
  <Browsable(False),
   [ReadOnly](True),
   Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine & "Please use the ""Manager"" property from now on!")>
  Public ReadOnly Shadows Property Application() As Application Implements IBusinessYears.Application
    Get
      Return Manager
    End Get
  End Property

#End Region

#Region "Daten Hinzufügen/Entfernen"

  ''' <summary>
  ''' Add and Remove can be called from outside the class only through IBusinessYears; the base
  ''' class changes the list.
  ''' </summary>
  Private Overloads Sub Add(ByVal businessYear As BusinessYear) Implements IBusinessYears.Add
    MyBase.Add(businessYear)
  End Sub

  Private Overloads Sub Remove(ByVal businessYear As BusinessYear) Implements IBusinessYears.Remove
    MyBase.Remove(businessYear)
  End Sub

#End Region

#Region "Suchfunktionen + Gliederung"

#Region "Nach Können suchen"

  Public Function ItemByPk(ByVal id As Integer) As BusinessYear Implements IBusinessYears.ItemByPk
    If Me.Count <= 0 Then Return Nothing
    Return Me.Where(Function(itm) itm.Id = id).FirstOrDefault
  End Function

  ''' <summary>
  ''' The unique-key lookup compares only Id, so it returns the same item as ItemByPk and ItemById.
  ''' </summary>
  Public Function ItemByUk(ByVal id As Integer) As BusinessYear Implements IBusinessYears.ItemByUk
    If Me.Count <= 0 Then Return Nothing
    Return Me.Where(Function(itm) itm.Id = id).FirstOrDefault
  End Function

#End Region

#End Region

#Region "Daten-Aktualisierung"

  Private Overloads Sub Requery() Implements IBusinessYears.Requery
    MyBase.Requery()
  End Sub

  ''' <summary>
  ''' Save always passes False to the base Save, just as Bookings does.
  ''' </summary>
  Private Overloads Function Save() As Boolean Implements IBusinessYears.Save
    Return MyBase.Save(False)
  End Function

#End Region

#Region "Enumerator"

  ''' <summary>
  ''' Supplies the non-generic enumerator that IBusinessYears requires, taken directly from the base
  ''' list.
  ''' </summary>
  Private Function IBusinessYears_GetEnumerator() As IEnumerator Implements IBusinessYears.GetEnumerator
    Return MyBase.GetEnumerator
  End Function

#End Region

End Class
