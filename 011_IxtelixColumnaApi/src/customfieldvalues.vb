Imports System.Runtime.InteropServices

''' <summary>
''' COM clients see only the members of ICustomFieldValues, because ClassInterfaceType.None
''' suppresses the class interface. The fixed Guid is the CLSID that registered clients bind to,
''' so it must stay unchanged.
''' </summary>
<ComVisible(True),
   ClassInterface(ClassInterfaceType.None),
   ComDefaultInterface(GetType(ICustomFieldValues)),
   Guid("2287B023-B87D-4D0C-9D9D-60672FB7FA0D"),
   ComponentModel.DisplayName("Zusätzliche Inventardaten der Anlagen"),
   ComponentModel.Description("Tabelle: anl_inv"),
   Ixtelix.Data.EntityClassMetadata(
      TableName:="anl_inv",
      DataTableName:="CustomFieldsValues",
      ConflictOption:=System.Data.ConflictOption.OverwriteChanges,
      FilteringOnServer:=False),
   Ixtelix.Data.GridEditable(False)>
Public Class CustomFieldValues
   Inherits Ixtelix.Columna.Dal.Table(Of CustomFieldValue, Application)
   Implements ICustomFieldValues

   ''' <summary>
   ''' Returns every value recorded for one custom field, in collection order. An id of 0 gives
   ''' Nothing, while an id with no matches gives an empty list, so callers must handle both. It
   ''' has no Implements clause, so COM clients cannot reach it through ICustomFieldValues.
   ''' </summary>
   Public Function ItemsByCustomFieldId(id As Integer) As List(Of CustomFieldValue)
      Dim items As New List(Of CustomFieldValue)

      If id = 0 Then
         Return Nothing
      End If

      ' Scans every loaded row, since there is no index by field.
      For Each itm As CustomFieldValue In Me
         If itm.CustomFieldId = id Then
            items.Add(itm)
         End If
      Next

      Return items

   End Function

#Region " Constructors "

   ''' <summary>
   ''' Creates a new instance of type CustomFieldValues.
   ''' </summary>
   ''' <param name="manager">Reference to the Application object.</param>
   Friend Sub New(manager As Application)
      MyBase.New(manager)
   End Sub

   ''' <summary>
   ''' Creates a new instance of type CustomFieldValues.
   ''' </summary>
   ''' <param name="manager">Reference to the Application object.</param>
   ''' <param name="noLoadData">If <b>True</b>, no Data will be loaded.</param>
   Friend Sub New(manager As Application, noLoadData As Boolean)
      MyBase.New(manager, noLoadData)
   End Sub

   ''' <summary>
   ''' Creates a new instance of type CustomFieldValues.
   ''' </summary>
   ''' <param name="manager">Reference to the Application object.</param>
   ''' <param name="filterExpression">A filter to be used to create the DataView.</param>
   ''' <param name="sort">A sort expression to be used to create the DataView.</param>
   Friend Sub New(manager As Application, filterExpression As String, sort As String)
      MyBase.New(manager, Nothing, filterExpression, sort)
   End Sub

   ''' <summary>
   ''' Creates a new instance of type CustomFieldValues.
   ''' </summary>
   ''' <param name="manager">Reference to the Application object.</param>
   ''' <param name="filterExpression">A filter to be used to create the DataView.</param>
   Friend Sub New(manager As Application, filterExpression As String)
      MyBase.New(manager, filterExpression:=filterExpression, sort:="")
   End Sub

   ''' <summary>
   ''' Creates a new instance of type CustomFieldValues.
   ''' </summary>
   ''' <param name="manager">Reference to the Application object.</param>
   ''' <param name="getList">A function that returns a list of objects to be used to create the current list.</param>
   ''' <param name="sort">A sort expression to be used to create the DataView.</param>
   ''' <param name="sourceList">The list from the type of this class where the object is taken from to create the objects in the current list.</param>
   Friend Sub New(manager As Application, getList As Func(Of IEnumerable(Of CustomFieldValue)), sort As String, sourceList As CustomFieldValues)
      MyBase.New(manager, getList, sort, sourceList)
   End Sub

   ''' <summary>
   ''' Creates a new instance of type CustomFieldValues.
   ''' </summary>
   ''' <param name="manager">Reference to the Application object.</param>
   ''' <param name="getList">A function that returns a list of objects to be used to create the current list.</param>
   ''' <param name="sourceList">The list from the type of this class where the object is taken from to create the objects in the current list.</param>
   Friend Sub New(manager As Application, getList As Func(Of IEnumerable(Of CustomFieldValue)), sourceList As CustomFieldValues)
      MyBase.New(manager, getList, "", sourceList)
   End Sub

#End Region

   ''' <summary>
   ''' These private members exist only to route calls made through ICustomFieldValues to the
   ''' inherited table implementation.
   ''' </summary>
   Private ReadOnly Property ICustomFieldValues_Item(index As Integer) As CustomFieldValue Implements ICustomFieldValues.Item
      Get
         Return MyBase.Item(index)
      End Get
   End Property

   Private ReadOnly Property ICustomFieldValues_Count() As Integer Implements ICustomFieldValues.Count
      Get
         Return MyBase.Count
      End Get
   End Property

   <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & "Please use the ""Manager"" property from now on!", False)>
   <ComponentModel.Browsable(False)>
   <ComponentModel.ReadOnly(True)>
   Public ReadOnly Property Application As Application Implements ICustomFieldValues.Application
      Get
         ' Returns the same object as Manager.
         Return MyBase.Manager
      End Get
   End Property

   Private Sub ICustomFieldValues_Add(customFieldValue As CustomFieldValue) Implements ICustomFieldValues.Add
      MyBase.Add(customFieldValue)
   End Sub

   Private Sub ICustomFieldValues_Remove(customFieldValue As CustomFieldValue) Implements ICustomFieldValues.Remove
      MyBase.Remove(customFieldValue)
   End Sub

   ''' <summary>
   ''' Matches with the shared Object.Equals, so string keys compare by exact, case-sensitive
   ''' value. The first match wins, and an unknown key gives Nothing.
   ''' </summary>
   Public Function ItemByPk(key As String) As CustomFieldValue Implements ICustomFieldValues.ItemByPk
      ' This gives the same result FirstOrDefault would on an empty collection; it only skips
      ' building the query.
      If Me.Count <= 0 Then
         Return Nothing
      End If
      Return (From itm In Me Where Equals(itm.Key, key)).FirstOrDefault()
   End Function

   ''' <summary>
   ''' Looks up the value for one attachment id and one custom field. And does not short-circuit,
   ''' so both comparisons are always evaluated. If duplicates were loaded, the first match wins.
   ''' </summary>
   Public Function ItemByUk(attachmentId As Integer, customFieldId As Integer) As CustomFieldValue Implements ICustomFieldValues.ItemByUk
      If Me.Count <= 0 Then
         Return Nothing
      End If
      Return (From itm In Me Where Equals(itm.AttachmentId, attachmentId) And Equals(itm.CustomFieldId, customFieldId)).FirstOrDefault()
   End Function

   Private Sub ICustomFieldValues_Requery() Implements ICustomFieldValues.Requery
      MyBase.Requery()
   End Sub

   Private Function ICustomFieldValues_Save() As Boolean Implements ICustomFieldValues.Save
      Return MyBase.Save()
   End Function

   Private Function ICustomFieldValues_GetEnumerator() As IEnumerator Implements ICustomFieldValues.GetEnumerator
      Return MyBase.GetEnumerator()
   End Function

End Class
