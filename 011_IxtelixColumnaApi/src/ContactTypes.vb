' Holds the loaded ContactType rows for one Application manager and provides the lookups the row
' class relies on. ExistsDescription backs ContactType.Validating's duplicate check, and ItemByPk
' finds a row by its numeric Id. Both scan the items already in memory with LINQ rather than
' querying the table.
Imports Ixtelix.Data
Imports Ixtelix.Core
Imports Ixtelix.Utilities
Imports Ixtelix.Common.UI
Imports Ixtelix.Columna.Dal
Imports Ixtelix.TextTranslation
Imports System.ComponentModel
<DisplayName("Kontakttyp - Zusammenfassung (Default + User)")>
<Description("Tabelle: adr_ktypzus")>
<EntityClassMetadata(TableName:="adr_ktypzus", DataTableName:="ContactTypes", ConflictOption:=Global.System.Data.ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
<GridEditable(False)>
Public Class ContactTypes
  Inherits Table(Of ContactType, Application)
  ''' <summary>
  ''' Matching is exact and case-sensitive, so "Sales" and "sales" do not clash. Rows with the same
  ''' Key as the argument are skipped, so a saved row is not reported as its own duplicate.
  ''' </summary>
  Friend Function ExistsDescription(ByVal contactType As ContactType) As Boolean
    Return Me.Where(Function(itm As ContactType) String.Equals(itm.Description, contactType.Description) AndAlso Not String.Equals(itm.Key, contactType.Key)).Count > 0
  End Function
  Friend Sub New(ByVal manager As Application)
    MyBase.New(manager)
  End Sub
  Friend Sub New(ByVal manager As Application, ByVal noLoadData As Boolean)
    MyBase.New(manager, noLoadData)
  End Sub
  ''' <summary>
  ''' The constructors only forward to the base table. The filter forms pass Nothing as the list
  ''' source, and an empty sort when none is given.
  ''' </summary>
  Friend Sub New(ByVal manager As Application, ByVal filterExpression As String, ByVal sort As String)
    MyBase.New(manager, Nothing, filterExpression, sort)
  End Sub
  Friend Sub New(ByVal manager As Application, ByVal filterExpression As String)
    MyBase.New(manager, Nothing, filterExpression, "")
  End Sub
  Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of Global.System.Collections.Generic.IEnumerable(Of ContactType)), ByVal sort As String, ByVal sourceList As ContactTypes)
    MyBase.New(manager, getList, sort, sourceList)
  End Sub
  Friend Sub New(ByVal manager As Application, ByVal getList As Func(Of Global.System.Collections.Generic.IEnumerable(Of ContactType)), ByVal sourceList As ContactTypes)
    MyBase.New(manager, getList, "", sourceList)
  End Sub
<Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please use the ""Manager"" property from now on!")>
  <Browsable(False)>
  <[ReadOnly](True)>
  Public ReadOnly Property Application As Application
    Get
      Return MyBase.Manager
    End Get
  End Property
  ''' <summary>
  ''' Compares Id alone, so when rows share an Id across languages or clients, the first in
  ''' enumeration order is returned. An empty collection or no match gives Nothing.
  ''' </summary>
  Public Overloads Function ItemByPk(ByVal id As Integer) As ContactType
    If Me.Count < 1 Then Return Nothing
    Return Me.Where(Function(itm As ContactType) Object.Equals(itm.Id, id)).FirstOrDefault
  End Function
End Class
