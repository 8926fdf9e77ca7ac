' Wraps one row of the adr_ktypzus table as a contact type, reading and writing each column
' through the base row object's GetRowValue and SetRowValue, keyed by property name.
' AssignToClients holds the raw 0/1 value and AssignmentOption presents it as an enum.
' OnPropertyChanged links the two, so a reported change to the raw value also reports
' AssignmentOption and then resets ClientNumber. Validating rejects blank descriptions and asks
' the manager's ContactTypes collection whether another row already uses the description; only
' rows held in that collection are compared.
Imports Ixtelix.Data
Imports Ixtelix.Core
Imports Ixtelix.Utilities
Imports Ixtelix.Common.UI
Imports Ixtelix.Columna.Dal
Imports Ixtelix.TextTranslation
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
''' <summary>
''' The member metadata below marks Id, LanguageCode and ClientNumber all as primary key fields, so
''' the same Id can occur in several rows that differ in language or client.
''' </summary>
<DisplayName("Kontakttyp - Zusammenfassung (Default + User)")>
<Description("Tabelle: adr_ktypzus")>
<EntityClassMetadata(TableName:="adr_ktypzus", DataTableName:="ContactTypes", ConflictOption:=Global.System.Data.ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
<GridEditable(False)>
Public Class ContactType
  Inherits DataRowObject(Of Application)
  Public Sub New()
    MyBase.New
  End Sub
  <DisplayName("Key")>
  <Description("Feld: aktypzus_key. 11_19_66")>
  <Browsable(True)>
  <Editable(True)>
  <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="11_19_66")>
  <EntityMemberMetadata(FieldName:="aktypzus_key", Usage:=Usage.SearchField, MaxLength:=50)>
  Public ReadOnly Property Key As String
    Get
      ' Key has no setter, so it only ever carries what the row holds; the second argument is the
      ' fallback given to GetRowValue. ContactTypes uses Key to keep a row from matching itself in
      ' the duplicate check.
      Return MyBase.GetRowValue(Of String)(NameOf(ContactType.Key), "")
    End Get
  End Property
  <DisplayName("Nummer")>
  <Description("Feld: aktypzus_num. 44")>
  <Browsable(True)>
  <Editable(True)>
  <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="44")>
  <EntityMemberMetadata(FieldName:="aktypzus_num", IsPrimaryKey:=True, Usage:=Usage.SearchField)>
  Public Property Id As Integer
    Get
      Return MyBase.GetRowValue(Of Integer)(NameOf(ContactType.Id), 0)
    End Get
    Set(ByVal Value As Integer)
      MyBase.SetRowValue(NameOf(ContactType.Id), Value)
    End Set
  End Property
  <DisplayName("Sprachcode")>
  <Description("Feld: aktypzus_spr. D")>
  <Browsable(True)>
  <Editable(True)>
  <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="D")>
  <EntityMemberMetadata(FieldName:="aktypzus_spr", MaxLength:=2, IsPrimaryKey:=True, Usage:=Usage.SearchField)>
  Public Property LanguageCode As String
    Get
      Return MyBase.GetRowValue(Of String)(NameOf(ContactType.LanguageCode), "")
    End Get
    Set(ByVal Value As String)
      MyBase.SetRowValue(NameOf(ContactType.LanguageCode), Value)
    End Set
  End Property
  <DisplayName("Typ-Definition")>
  <Description("Feld: aktypzus_typ. 0=Default-Kontakttyp, 1=User-defined")>
  <Browsable(True)>
  <Editable(True)>
  <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="0=Default-Kontakttyp, 1=User-defined")>
  <EntityMemberMetadata(FieldName:="aktypzus_typ", Usage:=Usage.SearchField)>
  Public Property DefinitionType As Integer
    Get
      Return MyBase.GetRowValue(Of Integer)(NameOf(ContactType.DefinitionType), 0)
    End Get
    Set(ByVal Value As Integer)
      MyBase.SetRowValue(NameOf(ContactType.DefinitionType), Value)
    End Set
  End Property
  <DisplayName("Bezeichnung")>
  <Description("Feld: aktypzus_bez. Verantwortlich intern")>
  <Browsable(True)>
  <Editable(True)>
  <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="Verantwortlich intern")>
  <EntityMemberMetadata(FieldName:="aktypzus_bez", MaxLength:=50, Usage:=Usage.SearchField)>
  Public Property Description As String
    Get
      Return MyBase.GetRowValue(Of String)(NameOf(ContactType.Description), "")
    End Get
    Set(ByVal Value As String)
      MyBase.SetRowValue(NameOf(ContactType.Description), Value)
    End Set
  End Property
  <DisplayName("Zuweisung zu Mandanten")>
  <Description("Feld: aktypzus_zuweis. 0 = Nur aktueller Mand., 1 = allen Mand")>
  <Browsable(True)>
  <Editable(True)>
  <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="0 = Nur aktueller Mand., 1 = allen Mand")>
  <EntityMemberMetadata(FieldName:="aktypzus_zuweis", Usage:=Usage.SearchField)>
  Public Property AssignToClients As Integer
    Get
      Return MyBase.GetRowValue(Of Integer)(NameOf(ContactType.AssignToClients), 0)
    End Get
    Set(ByVal Value As Integer)
      MyBase.SetRowValue(NameOf(ContactType.AssignToClients), Value)
    End Set
  End Property
  ''' <summary>
  ''' This property has no column metadata and stores nothing of its own; it is derived entirely
  ''' from AssignToClients in both directions.
  ''' </summary>
  Public Property AssignmentOption As AssignmentOption
    Get
      ' Only a stored 1 maps to AllClients; 0 and any other value, such as 2 or -1, read as
      ' CurrentClient.
      Select Case AssignToClients
        Case 1
          Return Global.Ixtelix.Columna.Api.AssignmentOption.AllClients
        Case Else
          Return Global.Ixtelix.Columna.Api.AssignmentOption.CurrentClient
      End Select
    End Get
    Set
      ' Enum values other than these two leave AssignToClients unchanged.
      Select Case Value
        Case Global.Ixtelix.Columna.Api.AssignmentOption.CurrentClient
          AssignToClients = 0
        Case Global.Ixtelix.Columna.Api.AssignmentOption.AllClients
          AssignToClients = 1
      End Select
    End Set
  End Property
  <DisplayName("Mandanten-Nummer")>
  <Description("Feld: aktypzus_man. 11")>
  <Browsable(True)>
  <Editable(True)>
  <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="11")>
  <EntityMemberMetadata(FieldName:="aktypzus_man", IsPrimaryKey:=True, Usage:=Usage.SearchField)>
  Public Property ClientNumber As Integer
    Get
      Return MyBase.GetRowValue(Of Integer)(NameOf(ContactType.ClientNumber), 0)
    End Get
    Set(ByVal Value As Integer)
      MyBase.SetRowValue(NameOf(ContactType.ClientNumber), Value)
    End Set
  End Property
  ''' <summary>
  ''' The cases chain: a reported AssignToClients change re-reports AssignmentOption, and that in
  ''' turn recomputes ClientNumber. Setting ClientNumber lands in no case here, so the chain ends
  ''' there.
  ''' </summary>
  Protected Overrides Sub OnPropertyChanged(ByVal propertyName As String)
    Select Case propertyName
      Case NameOf(ContactType.AssignToClients)
        ' Calling this method again, rather than only the base, makes the AssignmentOption case
        ' run, so ClientNumber follows a change to the raw field.
        Me.OnPropertyChanged(NameOf(ContactType.AssignmentOption))
      Case NameOf(ContactType.AssignmentOption)
        ' Example: AssignToClients set to 1 gives AllClients and ClientNumber 0. Set to 0, it
        ' gives CurrentClient and copies the manager's ClientNumber, say 5, into this row.
        Me.ClientNumber = If(Me.AssignmentOption = Global.Ixtelix.Columna.Api.AssignmentOption.CurrentClient, Me.Manager.ClientNumber, 0)
    End Select
    ' The base notification for the original name runs last, after the nested notifications for
    ' AssignmentOption and ClientNumber have already gone out.
    MyBase.OnPropertyChanged(propertyName)
  End Sub
  Public Overrides Function ToString() As String
    ' The description is the display text wherever the object is turned into a string.
    Return Me.Description
  End Function
#Disable Warning BC42105
#Disable Warning BC42106
#Disable Warning BC42353
  Protected Overrides Function Validating() As Boolean
    ' The blank check comes first, so the duplicate check below only ever compares non-blank
    ' descriptions.
    If String.IsNullOrWhiteSpace(Me.Description) Then
      Me.SetColumnError("Die Bezeichnung darf nicht leer sein", NameOf(ContactType.Description))
      Return False
    End If
    ' Each failure sets a column error on Description and returns False, so the caller gets the
    ' reason attached to that field.
    If Me.Manager.ContactTypes.ExistsDescription(Me) Then
      Me.SetColumnError("Diese Bezeichnung wurde bereits verwendet. Bitte eine neue Bezeichnung eingeben", NameOf(ContactType.Description))
      Return False
    End If
    Return True
  End Function
  ''' <summary>
  ''' Both reference-data hooks report success without doing anything, so deleting or saving a
  ''' contact type touches no other data here.
  ''' </summary>
  Protected Overrides Function DeleteReferenceData() As Boolean
    Return True
  End Function
  Protected Overrides Function SaveReferenceData() As Boolean
    Return True
  End Function
<Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please use the ""Manager"" property from now on!")>
  <Browsable(False)>
  <[ReadOnly](True)>
  Public ReadOnly Property Application As Application
    Get
      ' Returns the same object as Manager.
      Return MyBase.Manager
    End Get
  End Property
  <Browsable(True)>
  <[ReadOnly](True)>
  Public ReadOnly Property Myself As ContactType
    Get
      ' Yields the instance itself as a browsable read-only property; its string form is the
      ' Description.
      Return Me
    End Get
  End Property
#Enable Warning BC42353
#Enable Warning BC42106
#Enable Warning BC42105
End Class
