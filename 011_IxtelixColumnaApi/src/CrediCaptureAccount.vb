' Wraps one row of the CrediCaptureAccounts table as an account with Key, Id, Name and
' Description, reading and writing columns through the base row object's GetRowValue and
' SetRowValue. The class is exposed to COM through ICrediCaptureAccount and to combo boxes through
' IComboBoxSource. The combo display text and value both derive from Id and Name. Validation and
' the reference-data hooks accept every row without checks.
Imports Ixtelix.Data
Imports Ixtelix.Core
Imports Ixtelix.Utilities
Imports Ixtelix.Common.UI
Imports Ixtelix.Columna.Dal
Imports Ixtelix.TextTranslation
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Runtime.InteropServices
<ComVisible(True)> _
<ClassInterface(ClassInterfaceType.None)> _
<ComDefaultInterface(GetType(ICrediCaptureAccount))> _
<Guid("9B7CEABD-188B-4DAF-92E5-1FBF0DF5EB10")> _
<DisplayName("CrediCaptureAccounts")>
<Description("Tabelle: CrediCaptureAccounts. Speichert die Konten nach denen in der Fibu die OP gesucht werden.")>
<EntityClassMetadata(TableName:="CrediCaptureAccounts", DataTableName:="CrediCaptureAccounts", ConflictOption:=Global.System.Data.ConflictOption.OverwriteChanges, FilteringOnServer:=False)> _
<GridEditable(False)> _
Public Class CrediCaptureAccount
  Inherits DataRowObject(Of Application)
  Implements ICrediCaptureAccount, IComboBoxSource
  Public Sub New()
    MyBase.New
  End Sub
  ''' <summary>
  ''' Example: Id "4400" and Name "Bank" give "4400 - Bank". An empty Id gives an empty string even
  ''' when Name is set. VB's = also treats a Nothing Id as equal to "".
  ''' </summary>
  Public ReadOnly Property CboDisplayMember As String Implements IComboBoxSource.CboDisplayMember
    Get
      Return If(Me.Id = "","",Me.Id & " - " & Me.Name)
    End Get
  End Property
  Public ReadOnly Property CboValueMember As Object Implements IComboBoxSource.CboValueMember
    Get
      ' Apart from the empty case this is the Id string itself, so the value held for a combo
      ' selection is the account's Id.
      Return If(Me.Id = "","",Me.Id)
    End Get
  End Property
  Public Overrides Function ToString() As String
    ' Produces the same text as CboDisplayMember, so string conversion and combo display agree.
    Return If(Me.Id = "","",Me.Id & " - " & Me.Name)
  End Function
#Disable Warning BC42105
#Disable Warning BC42106
#Disable Warning BC42353
  ''' <summary>
  ''' These hooks and Validating all return True with no work, so saving or deleting an account
  ''' checks no field and touches no related data here.
  ''' </summary>
  Protected Overrides Function DeleteReferenceData() As Boolean
    Return True
  End Function
  Protected Overrides Function SaveReferenceData() As Boolean
    Return True
  End Function
  Protected Overrides Function Validating() As Boolean
    Return True
  End Function
  ''' <summary>
  ''' Key is the primary key column here and has no setter; it only reflects what the row holds.
  ''' </summary>
  <Description("Feld: CrediCaptureAccounts_key. ")>
  <Browsable(True)>
  <Editable(True)>
  <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="")>
  <EntityMemberMetadata(FieldName:="CrediCaptureAccounts_Key", MaxLength:=50, IsPrimaryKey:=True, Usage:=Usage.SearchField)>
  Public ReadOnly Property Key As String Implements ICrediCaptureAccount.Key
    Get
      Return MyBase.GetRowValue(Of String)(NameOf(CrediCaptureAccount.Key), "")
    End Get
  End Property
  ''' <summary>
  ''' Id is limited to 20 characters and is not part of the primary key, so collection lookups by Id
  ''' return the first matching row.
  ''' </summary>
  <DisplayName("Konto-Nummer")>
  <Description("Feld: CrediCaptureAccounts_Id. ")>
  <Browsable(True)>
  <Editable(True)>
  <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="")>
  <EntityMemberMetadata(FieldName:="CrediCaptureAccounts_Id", MaxLength:=20, Usage:=Usage.SearchField)>
  Public Property Id As String Implements ICrediCaptureAccount.Id
    Get
      Return MyBase.GetRowValue(Of String)(NameOf(CrediCaptureAccount.Id), "")
    End Get
    Set(ByVal Value As String)
      MyBase.SetRowValue(NameOf(CrediCaptureAccount.Id), Value)
    End Set
  End Property
  <DisplayName("Konto-Bezeichnung")>
  <Description("Feld: CrediCaptureAccounts_Name. ")>
  <Browsable(True)>
  <Editable(True)>
  <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="")>
  <EntityMemberMetadata(FieldName:="CrediCaptureAccounts_Name", MaxLength:=50, Usage:=Usage.SearchField)>
  Public Property Name As String Implements ICrediCaptureAccount.Name
    Get
      Return MyBase.GetRowValue(Of String)(NameOf(CrediCaptureAccount.Name), "")
    End Get
    Set(ByVal Value As String)
      MyBase.SetRowValue(NameOf(CrediCaptureAccount.Name), Value)
    End Set
  End Property
  <DisplayName("Beschreibung")>
  <Description("Feld: CrediCaptureAccounts_Description. ")>
  <Browsable(True)>
  <Editable(True)>
  <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="")>
  <EntityMemberMetadata(FieldName:="CrediCaptureAccounts_Description", MaxLength:=50, Usage:=Usage.SearchField)>
  Public Property Description As String Implements ICrediCaptureAccount.Description
    Get
      Return MyBase.GetRowValue(Of String)(NameOf(CrediCaptureAccount.Description), "")
    End Get
    Set(ByVal Value As String)
      MyBase.SetRowValue(NameOf(CrediCaptureAccount.Description), Value)
    End Set
  End Property
<Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please use the ""Manager"" property from now on!")>
  Public ReadOnly Property Application As Application Implements ICrediCaptureAccount.Application
    Get
      ' Returns the same object as Manager and is also what COM clients get through the interface.
      Return MyBase.Manager
    End Get
  End Property
  <Browsable(True)>
  <[ReadOnly](True)>
  Public ReadOnly Property Myself As CrediCaptureAccount
    Get
      ' Yields the instance itself as a browsable read-only property; its string form is "Id -
      ' Name".
      Return Me
    End Get
  End Property
#Enable Warning BC42353
#Enable Warning BC42106
#Enable Warning BC42105
End Class
