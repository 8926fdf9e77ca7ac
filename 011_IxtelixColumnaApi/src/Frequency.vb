' Maps one record of the def_hau table to an object that is exposed to COM through the IFrequency
' interface. Each property reads or writes the underlying row by passing its own property name to
' GetRowValue or SetRowValue. Key and Id have getters only, while Language and Description can
' also be written. The inherited Manager is passed on through the obsolete Application property.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Ixtelix.Columna.Dal
Imports System.Runtime.InteropServices
Imports Ixtelix.Data


' ***********************************************************************************************************************
' Frequency
' ***********************************************************************************************************************
''' <summary>      ''' Tabelle: def_hau    '''</summary>
<Guid("637F605F-AAB1-4334-84B6-A007AD7F4A52")>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(IFrequency))>
<EntityClassMetadata(TableName:="def_hau", DataTableName:="Frequencies", ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
<GridEditable(False)>
<DisplayName("Häufigkeit")>
<Description("Tabelle: def_hau")>
Public Class Frequency
    Inherits DataRowObject(Of Application)
    Implements IFrequency

    ''' <summary>
    ''' COM clients can create the object only through a public constructor without parameters, so
    ''' this one must stay.
    ''' </summary>
    Public Sub New()
        ' -- Empty Constructor needed for COM Interop

    End Sub

    ''' <summary>
    ''' Returns True without doing any work, so deleting a frequency removes no related rows of its
    ''' own.
    ''' </summary>
    Protected Overrides Function DeleteReferenceData() As Boolean
        Return True

    End Function

    ''' <summary>
    ''' Returns True without doing any work, so saving a frequency writes no related data of its
    ''' own.
    ''' </summary>
    Protected Overrides Function SaveReferenceData() As Boolean
        Return True

    End Function

    ''' <summary>
    ''' Has no checks of its own, so every frequency passes validation.
    ''' </summary>
    Protected Overrides Function Validating() As Boolean
        Return True

    End Function


#Region "Property Key"
    ''' <summary>      ''' Schlüssel [Key]    ''' </summary>
    <EntityMemberMetadata(FieldName:="dhau_key", Usage:=Usage.None, MaxLength:=20, IsPrimaryKey:=True)>
    <Editable(True)>
    <Browsable(True)>
    <DisplayName("Key")>
    <Description("Feld: dhau_key. 16_D")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="16_D")>
    Public ReadOnly Property Key As String Implements IFrequency.Key
        Get
            ' The fallback passed here is the empty string. There is no setter, so the key can
            ' come only from the row.
            Return GetRowValue(Of String)(NameOf(Key), "")
        End Get
    End Property
#End Region

#Region "Property Id"
    ''' <summary>      ''' ID-Nummer [Id]    ''' </summary>
    <EntityMemberMetadata(FieldName:="dhau_num", Usage:=Usage.None, IsUnique:=True)>
    <Editable(True)>
    <Browsable(True)>
    <DisplayName("Nummer")>
    <Description("Feld: dhau_num. 16")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="16")>
    Public ReadOnly Property Id As Integer Implements IFrequency.Id
        Get
            ' Nothing for an Integer is 0, so 0 is the fallback passed here.
            Return GetRowValue(Of Integer)(NameOf(Id), Nothing)
        End Get
    End Property
#End Region

#Region "Property Language"
    ''' <summary>      ''' Sprache     ''' </summary>
    <EntityMemberMetadata(FieldName:="dhau_spr", Usage:=Usage.None, MaxLength:=10, IsUnique:=True)>
    <Editable(True)>
    <Browsable(True)>
    <DisplayName("Sprache")>
    <Description("Feld: dhau_spr. D [dspr_key]")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="D [dspr_key]")>
    Public Property Language As String Implements IFrequency.Language
        Get
            Return GetRowValue(Of String)(NameOf(Language), "")
        End Get
        Set(ByVal Value As String)
            ' The row value is addressed by the property name "Language", not by the column name
            ' dhau_spr given in the attribute.
            SetRowValue(NameOf(Language), Value)
        End Set
    End Property
#End Region

#Region "Property Description"
    ''' <summary>      ''' Bezeichnung [Description]    ''' </summary>
    <EntityMemberMetadata(FieldName:="dhau_bez", Usage:=Usage.None, MaxLength:=250)>
    <Editable(True)>
    <Browsable(True)>
    <DisplayName("Bezeichnung")>
    <Description("Feld: dhau_bez. Jahr")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True, Description:="Jahr")>
    Public Property Description As String Implements IFrequency.Description
        Get
            Return GetRowValue(Of String)(NameOf(Description), "")
        End Get
        Set(ByVal Value As String)
            SetRowValue(NameOf(Description), Value)
        End Set
    End Property
#End Region


#Region "Property Application (Obsolete)"
    ''' <summary>
    ''' The False argument makes uses of this property a compiler warning, not an error, so existing
    ''' callers still build.
    ''' </summary>
    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine & "Please use the ""Manager"" property from now on!", False)>
    <Browsable(False)>
    <[ReadOnly](True)>
    Public ReadOnly Property Application As Application Implements IFrequency.Application
        Get
            ' Returns the same object as Manager, so both properties can be used in the same way.
            Return MyBase.Manager
        End Get
    End Property
#End Region


#Region "Property Myself"
    ''' <summary>
    ''' Returns the instance itself, so a binding or a grid column can point at the whole object
    ''' through an ordinary property.
    ''' </summary>
    <Browsable(True)>
    <[ReadOnly](True)>
    Public ReadOnly Property Myself As Frequency
        Get
            Return Me
        End Get
    End Property
#End Region


End Class
