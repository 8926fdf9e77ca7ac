' Defines Frequencies, the collection of Frequency rows loaded from the def_hau table and exposed
' to COM through IFrequencies. Lookups scan the loaded rows: ItemByKey and ItemByPk search by Key,
' and ItemByUk searches by Id together with Language. The remaining members forward to the base
' Table.
#Region " Imports "

Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Linq
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Ixtelix.Data
Imports Ixtelix.Columna.Dal

#End Region

#Region " Trigger Class Frequencies : Collection(Of Frequency) "

<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(IFrequencies))>
<Guid("4059C7FD-792A-42F4-A82B-E97FCF0706EB")>
<DisplayName("Häufigkeit")>
<Description("Tabelle: def_hau")>
<GridEditable(False)>
<EntityClassMetadata(TableName:="def_hau", DataTableName:="Frequencies", ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class Frequencies : Inherits Table(Of Frequency, Application) : Implements IFrequencies

    ''' <summary>Returns the Frequency object by his primary key.</summary>
    Public Function ItemByKey(ByVal key As String) As Frequency
        ' Linear scan with ordinal, case-sensitive String.Equals; the first match wins, and
        ' Nothing comes back when none matches or the collection is empty.
        Return (From itm In Me Where String.Equals(itm.Key, key)).FirstOrDefault()
    End Function

#Region " IFrequencies "

#Region " Konstruktoren "

    ''' <summary>
    ''' Friend constructors pass the manager and the optional load flag, filter, sort or list source
    ''' to the Table base, so only this assembly creates instances.
    ''' </summary>
    Friend Sub New(ByVal manager As Application)
        MyBase.New(manager)
    End Sub

    Friend Sub New(ByVal manager As Application, ByVal noLoadData As Boolean)
        MyBase.New(manager, noLoadData)
    End Sub

    Friend Sub New(ByVal manager As Application,
              ByVal filterExpression As String,
              ByVal sort As String)
        MyBase.New(manager, CType(Nothing, Object()), filterExpression, sort)
    End Sub

    Friend Sub New(ByVal manager As Application, ByVal filterExpression As String)
        MyBase.New(manager, CType(Nothing, Object()), filterExpression, "")
    End Sub

    Friend Sub New(ByVal manager As Application,
              ByVal getList As Func(Of IEnumerable(Of Frequency)),
              ByVal sort As String,
              ByVal sourceList As Frequencies)
        MyBase.New(manager, getList, sort, sourceList)
    End Sub

    Friend Sub New(ByVal manager As Application,
              ByVal getList As Func(Of IEnumerable(Of Frequency)),
              ByVal sourceList As Frequencies)
        MyBase.New(manager, getList, "", sourceList)
    End Sub
#End Region

    ''' <summary>
    ''' The private interface members forward to the base Table for COM clients.
    ''' </summary>
    Private ReadOnly Property IFrequencies_Item(ByVal index As Integer) As Frequency Implements IFrequencies.Item
        Get
            Return MyBase.Item(index)
        End Get
    End Property

    Private ReadOnly Property IFrequencies_Count As Integer Implements IFrequencies.Count
        Get
            Return MyBase.Count
        End Get
    End Property

    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & "Please use the ""Manager"" property from now on!", False)>
    <Browsable(False)>
    <[ReadOnly](True)>
    Public ReadOnly Property Application As Application _
                            Implements IFrequencies.Application
        Get
            Return MyBase.Manager
        End Get
    End Property

    Private Sub IFrequencies_Add(ByVal frequency As Frequency) Implements IFrequencies.Add
        MyBase.Add(frequency)
    End Sub

    Private Sub IFrequencies_Remove(ByVal frequency As Frequency) Implements IFrequencies.Remove
        MyBase.Remove(frequency)
    End Sub

    Public Shadows Function ItemByPk(key As String) As Frequency Implements IFrequencies.ItemByPk
        If MyBase.Count <= 0 Then Return Nothing
        ' Object.Equals compares the two strings by value, just as ItemByKey does; an empty
        ' collection returns Nothing without scanning.
        Return (From itm In Me Where Object.Equals(itm.Key, key)).FirstOrDefault
    End Function

    Public Shadows Function ItemByUk(id As Integer, language As String) As Frequency Implements IFrequencies.ItemByUk
        If MyBase.Count <= 0 Then Return Nothing
        ' Both Id and Language must match, and Language is compared exactly, so "de" and "DE" are
        ' different rows.
        Return (From itm In Me Where Object.Equals(itm.Id, id) And Object.Equals(itm.Language, language)).FirstOrDefault
    End Function

    Private Sub IFrequencies_Requery() Implements IFrequencies.Requery
        MyBase.Requery()
    End Sub

    Private Function IFrequencies_Save() As Boolean Implements IFrequencies.Save
        ' The interface Save always passes False to the base Save.
        Return MyBase.Save(False)
    End Function

    Private Function IFrequencies_GetEnumerator() As IEnumerator Implements IFrequencies.GetEnumerator
        Return MyBase.GetEnumerator
    End Function

#End Region

End Class

#End Region
