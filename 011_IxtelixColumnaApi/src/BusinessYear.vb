' Represents one business-year row of table anl_ges and reads and writes its Id, Key, Beginning
' and Ending through the row accessors of DataRowObject. Identity, order and display all come from
' the two dates. Equals and the = and <> operators compare Beginning and then Ending, Compare
' orders by Beginning and then Ending, and the name is the two short dates joined by a dash. The
' Common.UI.IBusinessYear members are aliases that forward to these same values and to Cancel,
' Save and Delete. OnPropertyChanged repeats change notices under the alias names. Period counts,
' the selected client and the FibuConnections collection all come from the Manager.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.Core
Imports Ixtelix.Data

''' <summary>
''' Repräsentiert ein Geschäftsjahr
''' </summary>
<ComVisible(True),
 ClassInterface(ClassInterfaceType.None),
 ComDefaultInterface(GetType(IBusinessYear)),
 Guid("99E75BF0-6FF7-4CBD-8376-1E0705BC1AF1")>
<GridEditable(False),
 EntityClassMetadata(DataTableName:="BusinessYears",
                     TableName:="anl_ges",
                     DefaultSort:="Beginning DESC",
                     ConflictOption:=ConflictOption.OverwriteChanges,
                     FilteringOnServer:=False)>
<Description("Tabelle: anl_ges")>
<DisplayName("Geschäftsjahre")>
Public Class BusinessYear
  Inherits DataRowObject(Of Application)
  Implements IBusinessYear, Common.UI.IBusinessYear, IComparable(Of BusinessYear), IComboBoxSource

#Region "Properties/Eigenschaften"

  Public ReadOnly Property Name As String Implements IBusinessYear.Name
    Get
      ' The text follows the current culture's short date pattern, so the same year reads
      ' differently under other regional settings; ToString and the combo box display text return
      ' exactly this string.
      Return Beginning.ToShortDateString & " - " & Ending.ToShortDateString
    End Get
  End Property

  Private ReadOnly Property IBusinessYear_FibuConnections As FibuConnections Implements IBusinessYear.FibuConnections
    Get
      Return Me.FibuConnections
    End Get
  End Property

#End Region

#Region "910. Implementierung Common.UI.IBusinessYear"

  ''' <summary>
  ''' Navigiert von View-Model-Klasse zu View-Klasse.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks>Navigiert von View-Model-Klasse zu View-Klasse.</remarks>
  Public ReadOnly Property Client As Client
    Get
      ' Returns whatever client the manager has selected at the moment, not a value stored in this
      ' row, so the result follows later changes of selection.
      Return Manager.SelectedClient
    End Get
  End Property

#Region "Helferfunktionen. Orientieren sich dabei immer an der Zeiteinheit gemäß Geschäftsjahr"

  Public ReadOnly Property CountOfMonths As Integer Implements IBusinessYear.CountOfMonths
    Get
      ' Each count is computed anew by the manager from Beginning and Ending on every read;
      ' nothing is cached, so a changed date takes effect at once.
      Return Manager.GetCountOfMonths(Beginning, Ending)
    End Get
  End Property

  Public ReadOnly Property CountOfQuarters As Integer Implements IBusinessYear.CountOfQuarters
    Get
      Return Manager.GetCountOfQuarters(Beginning, Ending)
    End Get
  End Property

  Public ReadOnly Property CountOfSemesters As Integer Implements IBusinessYear.CountOfSemesters
    Get
      Return Manager.GetCountOfSemesters(Beginning, Ending)
    End Get
  End Property

#End Region

#End Region

#Region "IComboBoxSource"

  Public ReadOnly Property CboDisplayMember As String Implements IComboBoxSource.CboDisplayMember
    Get
      ' The combo box shows the date-range name and uses the instance itself as its value.
      ' Comparing selected values therefore follows the date-based Equals.
      Return ToString()
    End Get
  End Property

  Public ReadOnly Property CboValueMember As Object Implements IComboBoxSource.CboValueMember
    Get
      Return Me
    End Get
  End Property

#End Region

#Region "Eigenschaften für Autovervollständigung"

  Protected Overrides Sub OnPropertyChanged(ByVal propertyName As String)
    ' A change to Beginning or Ending is announced first under the alias YearBeginning or
    ' YearEnding and then under the original name. The nested call passes through this override
    ' again, matches no case and goes straight to the base, so it does not loop.
    Select Case propertyName
      Case NameOf(Beginning)
        OnPropertyChanged(NameOf(YearBeginning))
      Case NameOf(Ending)
        OnPropertyChanged(NameOf(YearEnding))
    End Select

    MyBase.OnPropertyChanged(propertyName)

  End Sub

  Public Overrides Function ToString() As String
    Return Name
  End Function

  ''' <summary>
  ''' Reports success without doing any work, so deleting or saving this row has no related data to
  ''' process.
  ''' </summary>
  Protected Overrides Function DeleteReferenceData() As Boolean
    Return True
  End Function

  Protected Overrides Function SaveReferenceData() As Boolean
    Return True
  End Function

  Protected Overrides Function Validating() As Boolean
    Return False
  End Function

#End Region

#Region "Equals"

  ''' <summary>
  ''' Testet auf die Gleichheit aufgrund Datumswerte
  ''' </summary>
  ''' <param name="obj">Vergleichsobjekt</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    ' The runtime types must match exactly, so an instance of a derived type never equals a
    ' BusinessYear. Id and Key are ignored, which makes two different rows with the same dates
    ' equal.
    If obj Is Nothing OrElse Not Me.GetType().Equals(obj.GetType()) Then
      Return False
    End If

    ' Pattern importiert
    Dim other As BusinessYear = obj
    If Beginning <> other.Beginning Then Return False
    Return Ending = other.Ending

  End Function

  ''' <summary>
  ''' Testet auf die Gleichheit aufgrund Datumswerte
  ''' </summary>
  ''' <param name="a">Objekt 1</param>
  ''' <param name="b">Objekt 2</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overloads Shared Function Equals(ByVal a As Object, ByVal b As Object) As Boolean
    ' Returns False if either argument is Nothing, even when both are; the = operator, by
    ' contrast, treats two Nothing values as equal.
    If b Is Nothing OrElse a Is Nothing OrElse Not a.GetType().Equals(b.GetType()) Then
      Return False
    End If

    ' Pattern importiert
    Dim other As BusinessYear = a
    Dim other2 As BusinessYear = b

    If Not other.Beginning = other2.Beginning Then Return False
    Return other.Ending = other2.Ending

  End Function

  ''' <summary>
  ''' Statische Vergleichs-Funktion um Beiden geschäftsjahre miteinander zu vergleichen
  ''' </summary>
  ''' <param name="a"></param>
  ''' <param name="b"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overloads Shared Function Compare(ByVal a As BusinessYear, ByVal b As BusinessYear) As Integer
    ' Nothing sorts before any instance, and two Nothing values compare as equal.
    If a Is Nothing Then
      If b Is Nothing Then
        Return 0 ' Beide NULL → gleich
      Else
        Return -1 ' a ist kleiner als b
      End If
    End If
    If b Is Nothing Then
      Return 1 ' a ist größer als b
    End If

    ' Ending breaks the tie only when both years begin on the same day; for example, the year that
    ' ends earlier then gets a negative result.
    Dim iX As Integer = a.Beginning.CompareTo(b.Beginning)
    If iX <> 0 Then Return iX

    Return a.Ending.CompareTo(b.Ending)

  End Function

  Public Overloads Shared Operator =(ByVal objA As BusinessYear, ByVal objB As BusinessYear) As Boolean
    ' The left side is checked for Nothing with Is, which avoids calling this operator again. When
    ' only the right side is Nothing, Equals returns False.
    If objA Is Nothing Then Return objB Is Nothing
    Return objA.Equals(objB)
  End Operator

  Public Overloads Shared Operator <>(ByVal objA As BusinessYear, ByVal objB As BusinessYear) As Boolean
    If objA Is Nothing Then Return objB IsNot Nothing
    Return Not objA.Equals(objB)
  End Operator

  ''' <summary>
  ''' Me is never Nothing here, so a Nothing argument always yields 1 and sorts before this year.
  ''' </summary>
  Public Overloads Function CompareTo(other As BusinessYear) As Integer Implements IComparable(Of BusinessYear).CompareTo
    Return Compare(Me, other)
  End Function

#End Region

#Region "IBusinessYear"

#Region "2. Table-Eigenschaften implementieren"

  ' 2.2. Kopie-Eigenschaften anlegen (die alten property-Namen existieren bereits!)

  Public ReadOnly Property YearId As Integer Implements Common.UI.IBusinessYear.YearId
    Get
      ' Alias properties for Common.UI.IBusinessYear. Setting YearBeginning or YearEnding writes
      ' the same row column as Beginning or Ending.
      Return Id
    End Get
  End Property

  Public Property YearBeginning As Date Implements Common.UI.IBusinessYear.YearBeginning
    Get
      Return Beginning
    End Get
    Set(ByVal value As Date)
      Beginning = value
    End Set
  End Property

  Public Property YearEnding As Date Implements Common.UI.IBusinessYear.YearEnding
    Get
      Return Ending
    End Get
    Set(ByVal value As Date)
      Ending = value
    End Set
  End Property

#End Region

#Region "13. Datenbankobjekt löschen"

  ''' <summary>
  ''' The UI interface methods forward to the row's own Cancel, Save and Delete; Save passes False,
  ''' as the collections do.
  ''' </summary>
  Private Sub UiCancel() Implements Common.UI.IBusinessYear.Cancel
    Me.Cancel()
  End Sub

  Private Sub UiSave() Implements Common.UI.IBusinessYear.Save
    Me.Save(False)
  End Sub

  Private Function UiDelete() As Boolean Implements Common.UI.IBusinessYear.Delete
    Return Me.Delete()
  End Function

#End Region

#End Region

#Region "Tabellen-Eigenschaften"

  <DisplayName("Fibuverzeichnis"),
   Browsable(False)>
  Public ReadOnly Property FibuConnections As FibuConnections
    Get
      ' The collection is created on first access and stored as a related object under
      ' "FibuConnections". Later reads return that same instance for as long as the relation stays
      ' set.
      If GetRelObject(Of FibuConnections)("FibuConnections") Is Nothing Then
        SetRelObject("FibuConnections", New FibuConnections(Manager, Me))
      End If
      Return GetRelObject(Of FibuConnections)("FibuConnections")
    End Get
  End Property

  Public ReadOnly Property Key As String Implements IBusinessYear.Key
    Get
      ' When the column has no value, Key reads as an empty string and Id reads as 0.
      Return GetRowValue(Of String)("Key", "")
    End Get
  End Property

  Public ReadOnly Property Id As Integer Implements IBusinessYear.Id
    Get
      Return GetRowValue(Of Integer)("Id", 0)
    End Get
  End Property

  Public Property Beginning As Date Implements IBusinessYear.Beginning
    Get
      ' A row with no stored date reads as the fixed default shown here, so Name, Equals and
      ' Compare still have a date to work with.
      Return GetRowValue(Of Date)("Beginning", New DateTime(1900, 1, 1, 0, 0, 0))
    End Get
    Set(ByVal Value As Date)
      SetRowValue(Of Date)("Beginning", Value)
    End Set
  End Property

  Public Property Ending As Date Implements IBusinessYear.Ending
    Get
      Return GetRowValue(Of Date)("Ending", New DateTime(1900, 1, 1, 0, 0, 0))
    End Get
    Set(ByVal Value As Date)
      SetRowValue(Of Date)("Ending", Value)
    End Set
  End Property

  Public ReadOnly Property Application As Application Implements IBusinessYear.Application
    Get
      Return Manager
    End Get
  End Property

  <Browsable(True),
   [ReadOnly](True)>
  Public ReadOnly Property Myself As BusinessYear
    Get
      Return Me
    End Get
  End Property

#End Region

End Class
