' Wraps one row of the depreciation-method table and keeps its visible name in a separate name
' record owned by the same manager. Reading and writing Name goes through a DepreciationMethodName
' that is found or created on first use, and whose Name changes are re-raised here. Edit, save and
' delete calls are passed on to that record so both rows stay together. The percent-or-duration
' value is stored as a fraction for percentage-based methods and scaled by 100 on the way in and
' out, so MethodType and DepreciationType must be set before it. A change to ImputedInterest keeps
' the WithImputedInterest flag in step.
Imports System.Runtime.InteropServices

<ComVisible(True),
   ClassInterface(ClassInterfaceType.None),
   ComDefaultInterface(GetType(IDepreciationMethod)),
   Guid("0B3D2B40-E637-424A-A967-434933A945B9"),
   ComponentModel.DisplayName("Abschreibungsmethoden"),
   ComponentModel.Description("Tabelle: anl_abs"),
   Ixtelix.Data.EntityClassMetadata(
      TableName:="anl_abs",
      DataTableName:="DepreciationMethods",
      ConflictOption:=System.Data.ConflictOption.OverwriteChanges,
      FilteringOnServer:=False),
   Ixtelix.Data.GridEditable(False)>
Public Class DepreciationMethod
   Inherits Ixtelix.Data.DataRowObject(Of Application)
   Implements IDepreciationMethod

   ''' <summary>
   ''' New rows start as linear, percent-based methods. MethodType is set first because the
   ''' DepreciationType setter ignores writes while the method type is Manuell.
   ''' </summary>
   Public Sub New()
      MyBase.New()
      Me.MethodType = MethodType.Linear
      Me.DepreciationType = Api.DepreciationType.Percent
   End Sub

   ''' <summary>
   ''' The visible name comes from the linked name record, not from the NameInternal column. Without
   ''' a manager it reads as an empty string.
   ''' </summary>
   Public Overloads Property Name As String Implements IDepreciationMethod.Name
      Get
         Return GetName()
      End Get
      Set(value As String)
         SetName(value)
      End Set
   End Property

   ''' <summary>
   ''' Backed by DeprctType. A write is dropped when the value is unchanged or the method type is
   ''' Manuell, so a manual method keeps the type it already has.
   ''' </summary>
   Public Overloads Property DepreciationType As DepreciationType Implements IDepreciationMethod.DepreciationType
      Get
         Return Me.DeprctType
      End Get
      Set(value As DepreciationType)
         If Me.DepreciationType = value Then
            Return
         End If

         If Me.MethodType = MethodType.Manuell Then
            Return
         End If

         Me.DeprctType = value
      End Set
   End Property

   ''' <summary>
   ''' Shows DepreciationType as a PercentAmount: a type whose numeric value is 2 or less is cast
   ''' straight across, and any larger type reads as None. A write compares numeric values and is
   ''' ignored for linear methods. Otherwise it goes through the DepreciationType setter, so that
   ''' setter's Manuell guard also applies.
   ''' </summary>
   Public Overloads Property ProzentBetrag As PercentAmount Implements IDepreciationMethod.ProzentBetrag
      Get
         Select Case DepreciationType
            Case Is <= 2
               Return CType(DepreciationType, PercentAmount)
         End Select
         Return PercentAmount.None
      End Get
      Set(value As PercentAmount)
         If CInt(Me.DepreciationType) = CInt(value) Then
            Return
         End If

         If Me.MethodType = MethodType.Linear Then
            Return
         End If

         Me.DepreciationType = CType(value, Api.DepreciationType)
      End Set
   End Property

   ''' <summary>
   ''' Converts between the stored PrctValOrDur and the value the user sees. For a linear percent
   ''' method and for any geometric-degressive method the stored value is a fraction: setting 20
   ''' stores 0.2, and reading gives back 20. In every other case, such as a duration in years, the
   ''' value is stored unchanged. The scaling depends on the current MethodType and
   ''' DepreciationType, so changing them later changes how the stored number is read: 0.2 under a
   ''' progressive method reads as 0.2.
   ''' </summary>
   Public Overloads Property PercentValueOrDuration As Double Implements IDepreciationMethod.PercentValueOrDuration
      Get
         If Me.MethodType = MethodType.Linear AndAlso Me.DepreciationType = Api.DepreciationType.Percent Then
            Return Me.PrctValOrDur * 100
         ElseIf Me.MethodType = Api.MethodType.GeometrischDegressiv Then
            Return Me.PrctValOrDur * 100
         End If
         Return Me.PrctValOrDur
      End Get
      Set(value As Double)
         If Me.MethodType = MethodType.Linear AndAlso Me.DepreciationType = Api.DepreciationType.Percent Then
            Me.PrctValOrDur = value / 100
            Return
         ElseIf Me.MethodType = Api.MethodType.GeometrischDegressiv Then
            Me.PrctValOrDur = value / 100
            Return
         End If
         Me.PrctValOrDur = value
      End Set
   End Property

   ''' <summary>
   ''' Cached name record. It is declared WithEvents so that its PropertyChanged reaches
   ''' _depMethodName_PropertyChanged, and assigning a different record moves the handler to it.
   ''' </summary>
   Private WithEvents _depMethodName As DepreciationMethodName
   ''' <summary>
   ''' On first use, finds the name record by looking up this method's Id in the manager's
   ''' DepreciationMethodNames. If none exists, it adds a new one linked to that Id. Without a
   ''' manager nothing is cached, so a later call tries again.
   ''' </summary>
   Private ReadOnly Property DepreciationMethodName As DepreciationMethodName
      Get
         If _depMethodName Is Nothing Then
            If (Manager Is Nothing) Then
               Return Nothing
            End If

            _depMethodName = Manager.DepreciationMethodNames(Me.Id)

            If _depMethodName Is Nothing Then
               _depMethodName = Manager.DepreciationMethodNames.AddNew()
               _depMethodName.DepreciationMethodId = Me.Id
            End If

         End If

         Return _depMethodName
      End Get
   End Property

   ''' <summary>
   ''' Re-raises a Name change on the name record as a Name change on this method, so bindings to
   ''' Name refresh.
   ''' </summary>
   Private Sub _depMethodName_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Handles _depMethodName.PropertyChanged
      If e.PropertyName = "Name" Then
         Me.OnPropertyChanged("Name")
      End If
   End Sub

   ''' <summary>
   ''' When ImputedInterest changes, WithImputedInterest is set before the notification goes out.
   ''' For non-progressive methods it is True exactly when the rate is not zero (3.375 gives True, 0
   ''' gives False). Progressive methods always get False.
   ''' </summary>
   Protected Overrides Sub OnPropertyChanged(propertyName As String)
      Select Case propertyName
         Case "ImputedInterest"
            If Me.MethodType <> MethodType.Progressiv Then
               If Me.ImputedInterest = 0 Then
                  Me.WithImputedInterest = False
               Else
                  Me.WithImputedInterest = True
               End If
            Else
               Me.WithImputedInterest = False
            End If
      End Select
      MyBase.OnPropertyChanged(propertyName)
   End Sub

   ''' <summary>
   ''' Shows the method by the name from its linked record.
   ''' </summary>
   Public Overrides Function ToString() As String
      Return Me.Name
   End Function

   Private Function GetName() As String
      If Me.DepreciationMethodName Is Nothing Then
         Return ""
      End If
      Return Me.DepreciationMethodName.Name
   End Function

   ''' <summary>
   ''' Writes the name both into this row's own aabs_bez column and into the name record, so both
   ''' tables carry the same text.
   ''' </summary>
   Private Sub SetName(value As String)
      Me.NameInternal = value
      If Not Me.DepreciationMethodName Is Nothing Then
         Me.DepreciationMethodName.Name = value
      End If
   End Sub

   ''' <summary>
   ''' Removes the linked name record from the manager's collection along with this method. Reading
   ''' DepreciationMethodName here looks up the record, or creates it, if it was not cached yet.
   ''' </summary>
   Protected Overrides Function DeleteReferenceData() As Boolean
      If Not Manager Is Nothing Then
         Manager.DepreciationMethodNames.Remove(Me.DepreciationMethodName)
      End If
      Return True
   End Function

   ''' <summary>
   ''' Copies the current Id into the name record again before saving, so the link holds even if Id
   ''' has changed since the record was created. It then saves the whole DepreciationMethodNames
   ''' collection, which also writes any pending changes to other methods' names.
   ''' </summary>
   Protected Overrides Function SaveReferenceData() As Boolean
      If (Not Manager Is Nothing) Then
         Me.DepreciationMethodName.DepreciationMethodId = Id
         Manager.DepreciationMethodNames.Save()
      End If
      Return True
   End Function

   ''' <summary>
   ''' Clears earlier errors and marks Name as required. The name checked here is the one read
   ''' through the linked record.
   ''' </summary>
   Protected Overrides Function Validating() As Boolean
      ClearErrors()

      If String.IsNullOrEmpty(Me.Name) Then
         SetColumnError("Name is required.", "Name")
      End If

      Return False
   End Function

   ''' <summary>
   ''' Edit calls are passed on only to a name record that is already loaded, so starting an edit
   ''' never looks up or creates one. A name set during the edit is then committed or rolled back
   ''' together with the row.
   ''' </summary>
   Public Overrides Sub BeginEdit()
      MyBase.BeginEdit()
      If Not _depMethodName Is Nothing Then
         _depMethodName.BeginEdit()
      End If
   End Sub

   ''' <summary>
   ''' Rolls back the loaded name record together with this row.
   ''' </summary>
   Public Overrides Sub CancelEdit()
      MyBase.CancelEdit()
      If Not _depMethodName Is Nothing Then
         _depMethodName.CancelEdit()
      End If
   End Sub

   ''' <summary>
   ''' Commits the loaded name record together with this row.
   ''' </summary>
   Public Overrides Sub EndEdit()
      MyBase.EndEdit()
      If Not _depMethodName Is Nothing Then
         _depMethodName.EndEdit()
      End If
   End Sub

   <ComponentModel.DisplayName("Key"),
   ComponentModel.Description("Feld: aabs_key. 12_23"),
   Data.EntityMemberMetadata(FieldName:="aabs_key", Usage:=Data.Usage.None, MaxLength:=50),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Public ReadOnly Property Key As String Implements IDepreciationMethod.Key
      Get
         Return Me.GetRowValue(Of String)("Key", "")
      End Get
   End Property

   <ComponentModel.DisplayName("Nummer"),
   ComponentModel.Description("Feld: aabs_num. 23"),
   Data.EntityMemberMetadata(FieldName:="aabs_num", Usage:=Data.Usage.None, IsPrimaryKey:=True, IsUnique:=True),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Public ReadOnly Property Id As Integer Implements IDepreciationMethod.Id
      Get
         ' Primary key. It is 0 while the row has no value, and a name record created at that
         ' point is linked to 0 until SaveReferenceData copies the Id again.
         Return Me.GetRowValue(Of Integer)("Id", 0)
      End Get
   End Property

   <ComponentModel.DisplayName("Abschreibungsart (code)"),
   ComponentModel.Description("Feld: aabs_art. 1=Linear, 2=Arithmetisch-degressiv, 3=Geometrisch-degressiv, 4=Progressiv, 5=benutzerdefiniert"),
   Data.EntityMemberMetadata(FieldName:="aabs_art", Usage:=Data.Usage.None),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Public Property MethodType As MethodType Implements IDepreciationMethod.MethodType
      Get
         ' Returns None when the column is empty. Changing it affects how PercentValueOrDuration
         ' scales and whether DepreciationType and ProzentBetrag accept writes.
         Return Me.GetRowValue(Of Api.MethodType)("MethodType", Api.MethodType.None)
      End Get
      Set(value As MethodType)
         Me.SetRowValue("MethodType", value)
      End Set
   End Property

   <ComponentModel.DisplayName("mit kalkulatorischem Zins oder ohne"),
   ComponentModel.Description("Feld: aabs_mitk. ""1=true; 0=false"""),
   Data.EntityMemberMetadata(FieldName:="aabs_mitk", Usage:=Data.Usage.None),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Public Property WithImputedInterest As Boolean Implements IDepreciationMethod.WithImputedInterest
      Get
         ' Can be set directly, but is recalculated whenever a change of ImputedInterest is
         ' reported.
         Return Me.GetRowValue(Of Boolean)("WithImputedInterest", False)
      End Get
      Set(value As Boolean)
         Me.SetRowValue("WithImputedInterest", value)
      End Set
   End Property

   <ComponentModel.DisplayName("kalkulatorischer Zins"),
   ComponentModel.Description("Feld: aabs_kzin. 3.375"),
   Data.EntityMemberMetadata(FieldName:="aabs_kzin", Usage:=Data.Usage.None),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Public Property ImputedInterest As Double Implements IDepreciationMethod.ImputedInterest
      Get
         Return Me.GetRowValue(Of Double)("ImputedInterest", 0)
      End Get
      Set(value As Double)
         Me.SetRowValue("ImputedInterest", value)
      End Set
   End Property

   <ComponentModel.DisplayName("0 = Restwert, 1 = Ausgangswert"),
   ComponentModel.Description("Feld: aabs_kalkzinsbasis. 1"),
   Data.EntityMemberMetadata(FieldName:="aabs_kalkzinsbasis", Usage:=Data.Usage.None),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Public Property ImputedInterestBase As Integer Implements IDepreciationMethod.ImputedInterestBase
      Get
         Return Me.GetRowValue(Of Integer)("ImputedInterestBase", 0)
      End Get
      Set(value As Integer)
         Me.SetRowValue("ImputedInterestBase", value)
      End Set
   End Property

   <ComponentModel.DisplayName("Typ der Überabschreibung"),
   ComponentModel.Description("Feld: aabs_ueberabstyp. 1 = mit letztem abgs. Betrag, 2 = mit Prozentsatz von letztem abgs. Betrag, 3 = Dauer mit festem Betrag, 4 = Dauer mit festen Prozenten von Startwert"),
   Data.EntityMemberMetadata(FieldName:="aabs_ueberabstyp", Usage:=Data.Usage.None),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Public Property OverDepreciationType As OverDepreciationType Implements IDepreciationMethod.OverDepreciationType
      Get
         Return Me.GetRowValue(Of Api.OverDepreciationType)("OverDepreciationType", Api.OverDepreciationType.None)
      End Get
      Set(value As OverDepreciationType)
         Me.SetRowValue("OverDepreciationType", value)
      End Set
   End Property

   <ComponentModel.DisplayName("Überabschreibungswert"),
   ComponentModel.Description("Feld: aabs_ueberabswert. In Franken oder Prozent"),
   Data.EntityMemberMetadata(FieldName:="aabs_ueberabswert", Usage:=Data.Usage.None),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Public Property OverDepreciationAmountOrPercent As Double Implements IDepreciationMethod.OverDepreciationAmountOrPercent
      Get
         Return Me.GetRowValue(Of Double)("OverDepreciationAmountOrPercent", 0)
      End Get
      Set(value As Double)
         Me.SetRowValue("OverDepreciationAmountOrPercent", value)
      End Set
   End Property

   <ComponentModel.DisplayName("Überabschreibungsdauer"),
   ComponentModel.Description("Feld: aabs_ueberabsdauer. In Jahre"),
   Data.EntityMemberMetadata(FieldName:="aabs_ueberabsdauer", Usage:=Data.Usage.None),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Public Property OverDepreciationDuration As Integer Implements IDepreciationMethod.OverDepreciationDuration
      Get
         Return Me.GetRowValue(Of Integer)("OverDepreciationDuration", 0)
      End Get
      Set(value As Integer)
         Me.SetRowValue("OverDepreciationDuration", value)
      End Set
   End Property

   <ComponentModel.DisplayName("Überabs. Kalk. Zinsen"),
   ComponentModel.Description("Feld: aabs_ueberabskalk. Aktiviert Kalkulatorische Zinsen für Überabschreibung"),
   Data.EntityMemberMetadata(FieldName:="aabs_ueberabskalk", Usage:=Data.Usage.None),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Public Property ImputedInterestOverDepreciation As Boolean Implements IDepreciationMethod.ImputedInterestOverDepreciation
      Get
         Return Me.GetRowValue(Of Boolean)("ImputedInterestOverDepreciation", False)
      End Get
      Set(value As Boolean)
         Me.SetRowValue("ImputedInterestOverDepreciation", value)
      End Set
   End Property

   <ComponentModel.DisplayName("Bezeichnung"),
   ComponentModel.Description("Feld: aabs_bez. Abschreibung progressiv"),
   Data.EntityMemberMetadata(FieldName:="aabs_bez", Usage:=Data.Usage.None, MaxLength:=100),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Protected Property NameInternal As String
      Get
         ' Holds the copy written by SetName. The public Name never reads it.
         Return Me.GetRowValue(Of String)("NameInternal", "")
      End Get
      Set(value As String)
         Me.SetRowValue("NameInternal", value)
      End Set
   End Property

   <ComponentModel.DisplayName("Flag"),
   ComponentModel.Description("Feld: aabs_flag. 1=prozentual, 2=Absolutbetrag, 3=Dauer (Jahre)"),
   Data.EntityMemberMetadata(FieldName:="aabs_flag", Usage:=Data.Usage.None),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Protected Property DeprctType As DepreciationType
      Get
         ' Raw storage behind DepreciationType. Writing it directly bypasses that setter's guards.
         Return Me.GetRowValue(Of DepreciationType)("DeprctType", Api.DepreciationType.None)
      End Get
      Set(value As DepreciationType)
         Me.SetRowValue("DeprctType", value)
      End Set
   End Property

   <ComponentModel.DisplayName("Prozent"),
   ComponentModel.Description("Feld: aabs_pro. 22.25"),
   Data.EntityMemberMetadata(FieldName:="aabs_pro", Usage:=Data.Usage.None),
   ComponentModel.DataAnnotations.Display(AutoGenerateField:=True, AutoGenerateFilter:=True),
   ComponentModel.DataAnnotations.Editable(True),
   ComponentModel.Browsable(True)>
   Protected Property PrctValOrDur As Double
      Get
         ' Raw stored number. Whether it is a fraction is decided in PercentValueOrDuration.
         Return Me.GetRowValue(Of Double)("PrctValOrDur", 0)
      End Get
      Set(value As Double)
         Me.SetRowValue("PrctValOrDur", value)
      End Set
   End Property

   <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & "Please use the ""Manager"" property from now on!", False)>
   <ComponentModel.Browsable(False)>
   <ComponentModel.ReadOnly(True)>
   Public ReadOnly Property Application As Application Implements IDepreciationMethod.Application
      Get
         ' Returns the same object as Manager, for existing callers.
         Return Manager
      End Get
   End Property

   <ComponentModel.Browsable(True)>
   <ComponentModel.ReadOnly(True)>
   Public ReadOnly Property Myself As DepreciationMethod
      Get
         Return Me
      End Get
   End Property

End Class
