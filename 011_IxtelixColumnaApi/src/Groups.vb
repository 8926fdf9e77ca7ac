Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Ixtelix.Data
Imports System.Runtime.InteropServices
Imports Ixtelix.Columna.Dal


' ***********************************************************************************************************************
' Groups
' ***********************************************************************************************************************
''' <summary>        ''' Tabelle: anl_str   '''</summary>
<Guid("2991F5FA-9F68-45E4-9A0E-7E3045C91197")>
<ComVisible(True)>
<ClassInterface(ClassInterfaceType.None)>
<ComDefaultInterface(GetType(IGroups))>
<EntityClassMetadata(TableName:="anl_str", DataTableName:="Groups", ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
<GridEditable(False)>
<DisplayName("Anlagestruktur")>
<Description("Tabelle: anl_str")>
Public Class Groups
    Inherits Table(Of Group, Application)
    Implements IGroups


#Region "Collection Access Methods"
    ''' <summary>        ''' The ByID Methods returns the specified item by its ID number    '''</summary>
    Public ReadOnly Property ItemById(id As Integer) As Group Implements IGroups.ItemById
        Get
            ' Boxed Integers are compared by value. Returns the first match, or Nothing if
            ' there is none.
            Return Where(Function(itm) Object.Equals(itm.Id, id)).FirstOrDefault
        End Get
    End Property

    ''' <summary>        ''' Returns True if an Item with the specified key exists in this collection    '''</summary>
    Public Function Exist(key As String) As Boolean
        ' Ordinal, case-sensitive comparison. Count walks every matching item, even after the
        ' first one is found.
        Return Where(Function(itm) String.Equals(itm.Key, key)).Count > 0
    End Function

    Public Function FindByName(name As String) As Group Implements IGroups.FindByName
        ' The name must match exactly, including case. If names repeat, the first one in
        ' collection order is returned.
        Return Where(Function(itm) Object.Equals(itm.Name, name)).FirstOrDefault
    End Function

    Public Function FindByKey(key As String) As Group
        ' Ordinal, case-sensitive match on Key. Returns Nothing if no group matches.
        Return Where(Function(itm) Object.Equals(itm.Key, key)).FirstOrDefault
    End Function


    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Group)
        ' New groups always start with Type 1 and SubType 0, which replaces any values the
        ' caller set. Loaded groups keep their stored values.
        If item.IsNew Then
            item.Type = AssetType.Group
            item.SubType = 0
        End If
        MyBase.InsertItem(index, item)

    End Sub


    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        MyBase.RemoveItem(index)

    End Sub

    Protected Overrides Sub OnAfterSaving(hasItemAddedOrRemoved As Boolean)
        ' UpdateHasChildren runs before the base handler after every save of the collection.
        Me.UpdateHasChildren
        MyBase.OnAfterSaving(hasItemAddedOrRemoved)
    End Sub

#End Region

    ''' <summary>  Constructor  </summary>
    Friend Sub New(ByVal manager As Application)
        MyBase.New(manager)
    End Sub

    ''' <summary>  Constructor  </summary>
    Friend Sub New(ByVal manager As Application, noLoadData As Boolean)
        MyBase.New(manager, noLoadData)
    End Sub


    ''' <summary>  Constructor  </summary>
    Friend Sub New(ByVal manager As Application, filterExpression As String, sort As String)
        MyBase.New(manager, Nothing, filterExpression, sort)
    End Sub


    ''' <summary>  Constructor  </summary>
    Friend Sub New(ByVal manager As Application, filterExpression As String)
        MyBase.New(manager, Nothing, filterExpression, "")
    End Sub

    ''' <summary>  Constructor  </summary>
    Friend Sub New(ByVal manager As Application, getList As Func(Of IEnumerable(Of Group)), ByVal sort As String, ByVal sourceList As Groups)
        ' getList supplies the items as a filtered view over sourceList, the way
        ' Group.SubGroups builds its children.
        MyBase.New(manager, getList, sort, sourceList)
    End Sub

    ''' <summary>  Constructor  </summary>
    Friend Sub New(ByVal manager As Application, getList As Func(Of IEnumerable(Of Group)), ByVal sourceList As Groups)
        MyBase.New(manager, getList, "", sourceList)
    End Sub


    Private ReadOnly Property IGroups_Item(ByVal index As Integer) As Group Implements IGroups.Item
        Get
            ' The index is zero-based and reads Items directly.
            Return Items(index)
        End Get
    End Property

    Private ReadOnly Property IGroups_Count As Integer Implements IGroups.Count
        Get
            Return Items.Count
        End Get
    End Property


    ''' <summary>        ''' Database-Connection    '''</summary>
    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbNewLine & "Please use the ""Manager"" property from now on!", False)>
    <Browsable(False)>
    <[ReadOnly](True)>
    Public ReadOnly Property Application As Application Implements IGroups.Application
        Get
            Return MyBase.Manager
        End Get
    End Property


    ''' <summary>        ''' Adds a new Item to the Collection        ''' </summary>
    ''' <param name="group">[in] da Item, das hinzugefügt werden soll</param>
    Sub IGroups_Add(ByVal group As Group) Implements IGroups.Add
        MyBase.Add(group)
    End Sub

    ''' <summary>        ''' Removes the specified item from the collection    '''</summary>
    Sub IGroups_Remove(ByVal group As Group) Implements IGroups.Remove
        MyBase.Remove(group)
    End Sub


    ''' <summary>        ''' Returns the when found, The item with the specified PK    '''</summary>
    Public Function ItemByPk(id As Integer) As Group Implements IGroups.ItemByPk
        ' Returns Nothing at once for an empty collection. Otherwise it returns the first
        ' group whose Id matches.
        Return If(Me.Count <= 0, Nothing, Where(Function(itm) Object.Equals(itm.Id, id)).FirstOrDefault)
    End Function

    ''' <summary>        ''' Returns the when found, The item with the specified UK    '''</summary>
    Public Function ItemByUk(id As Integer, type As Integer) As Group Implements IGroups.ItemByUk
        ' A match needs both Id and Type to be equal. The And operator evaluates both
        ' comparisons every time.
        Return If(Me.Count <= 0, Nothing, Where(Function(itm) Object.Equals(itm.Id, id) And Object.Equals(itm.Type, type)).FirstOrDefault)
    End Function


    ''' <summary>        ''' Loads the Table with all Objects from the Database    '''</summary>
    Sub IGroups_Requery() Implements IGroups.Requery
        MyBase.Requery()
    End Sub


    ''' <summary>        ''' Persists changes of this Table to the Database    '''</summary>
    Function IGroups_Save() As Boolean Implements IGroups.Save
        Return MyBase.Save(False)
    End Function

    Function IGroups_GetEnumerator() As IEnumerator Implements IGroups.GetEnumerator
        ' Enumerates the underlying Items list directly.
        Return Items.GetEnumerator
    End Function


End Class
