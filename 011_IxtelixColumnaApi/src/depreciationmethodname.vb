''' <summary>
''' Represents one row of the name table that gives a depreciation method its visible name.
''' DepreciationMethodId links the row to its method and is declared unique. DepreciationMethod
''' finds or creates this record through the manager, re-raises its Name changes, passes its edit
''' calls on to it, and saves the collection it belongs to when the method is saved. The record has
''' no dependent data of its own, so deleting and saving it need no extra steps and report success.
''' </summary>
<ComponentModel.DisplayName("Abschreibungsmethodenzuordnung"),
   ComponentModel.Description("Tabelle: anl_azuo"),
   Ixtelix.Data.EntityClassMetadata(
      TableName:="anl_azuo",
      DataTableName:="DepreciationMethodNames",
      ConflictOption:=System.Data.ConflictOption.OverwriteChanges,
      FilteringOnServer:=False),
   Ixtelix.Data.GridEditable(False)>
Friend Class DepreciationMethodName
   Inherits Data.DataRowObject(Of Application)

   Public Sub New()
      MyBase.New()
   End Sub

   Public Overrides Function ToString() As String
      Return Me.Name
   End Function

   Protected Overrides Function DeleteReferenceData() As Boolean
      Return True
   End Function

   Protected Overrides Function SaveReferenceData() As Boolean
      Return True
   End Function

   ''' <summary>
   ''' Clears earlier errors and records an empty Name as a column error.
   ''' </summary>
   Protected Overrides Function Validating() As Boolean
      ClearErrors()

      If String.IsNullOrEmpty(Me.Name) Then
         SetColumnError("Name is required.", "Name")
      End If

      Return False
   End Function

   <ComponentModel.DisplayName("Key"),
   ComponentModel.Description("Feld: aazuo_key. 12_23_2"),
   Data.EntityMemberMetadata(FieldName:="aazuo_key", Usage:=Data.Usage.None, MaxLength:=50),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Public ReadOnly Property Key As String
      Get
         Return Me.GetRowValue(Of String)("Key", "")
      End Get
   End Property

   <ComponentModel.DisplayName("Nummer"),
   ComponentModel.Description("Feld: aazuo_num. 2"),
   Data.EntityMemberMetadata(FieldName:="aazuo_num", Usage:=Data.Usage.None, IsPrimaryKey:=True, IsUnique:=True),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Public ReadOnly Property Id As Integer
      Get
         ' Primary key of the name row itself, separate from DepreciationMethodId. It is 0 when
         ' unset.
         Return Me.GetRowValue(Of Integer)("Id", 0)
      End Get
   End Property

   <ComponentModel.DisplayName("Bezeichnung der verwendeten ges. Abschreibungsmethode"),
   ComponentModel.Description("Feld: aazuo_bez. Mulit-Abschreibung 2"),
   Data.EntityMemberMetadata(FieldName:="aazuo_bez", Usage:=Data.Usage.None, MaxLength:=100),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Public Property Name As String
      Get
         ' Backs DepreciationMethod.Name. A PropertyChanged notification for Name from this record
         ' is what the owning method listens for and re-raises.
         Return Me.GetRowValue(Of String)("Name", "")
      End Get
      Set(value As String)
         Me.SetRowValue("Name", value)
      End Set
   End Property

   <ComponentModel.DisplayName("Abschreibungsmethode-Nummer"),
   ComponentModel.Description("Feld: aazuo_abs. 23"),
   Data.EntityMemberMetadata(FieldName:="aazuo_abs", Usage:=Data.Usage.None, IsUnique:=True),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Public Property DepreciationMethodId As Integer
      Get
         ' Holds the owning method's Id. It is set when the record is created and again each time
         ' the method saves its reference data.
         Return Me.GetRowValue(Of Integer)("DepreciationMethodId", 0)
      End Get
      Set(value As Integer)
         Me.SetRowValue("DepreciationMethodId", value)
      End Set
   End Property

   <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & "Please use the ""Manager"" property from now on!", False)>
   <ComponentModel.Browsable(False)>
   <ComponentModel.ReadOnly(True)>
   Public ReadOnly Property Application As Application
      Get
         ' Returns the same object as Manager.
         Return Manager
      End Get
   End Property

   <ComponentModel.Browsable(True)>
   <ComponentModel.ReadOnly(True)>
   Public ReadOnly Property Myself As DepreciationMethodName
      Get
         Return Me
      End Get
   End Property

End Class
