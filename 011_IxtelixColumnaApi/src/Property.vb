' Represents one settings row of table def_eist, whose stored key SKey joins client number,
' business year and a setting Id as "CliNr_BYNr_Id". Id is cached in _id. It is read lazily by
' cutting the key after its second underscore and written through CreateKey, which rebuilds SKey.
' A change to CliNr or BYNr also rebuilds the key through OnPropertyChanged. Equality uses CliNr,
' BYNr and a case-insensitive Id, the hash uses only Id, and Compare orders by Id alone.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Globalization
Imports Ixtelix.Columna.Dal
Imports Ixtelix.Data

<DisplayName("Einstellungen"), Description("Tabelle: def_eist")>
<GridEditable(False)>
<EntityClassMetadata(
    TableName:="def_eist", DataTableName:="Settings",
    ConflictOption:=System.Data.ConflictOption.OverwriteChanges, FilteringOnServer:=False)>
Public Class [Property]
    Inherits DataRowObject(Of Application)

    ''' <summary>
    ''' Cached setting Id. An empty string means it has not yet been taken from SKey; the
    ''' constructor starts it as "".
    ''' </summary>
    Private _id As String

#Region "Properties"

    ''' <summary>
    ''' Zeichenkette von max. 500 Zeichen
    ''' </summary>
    ''' <value>Feld: deist_value. Beliebig</value>
    <DisplayName("Value"), Description("Feld: deist_value. Beliebig")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="deist_value", Usage:=Usage.Default, MaxLength:=500)>
    <Editable(True), Browsable(True)>
    Public Property Value() As String
        Get
            Return GetRowValue(Of String)("Value", String.Empty)
        End Get
        Set(value As String)
            SetRowValue("Value", value)
        End Set
    End Property

    ''' <summary>
    ''' Mandantennummer
    ''' </summary>
    ''' <value>Feld: deist_man. 12</value>
    <DisplayName("Mandant"), Description("Feld: deist_man. 12")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="deist_man", Usage:=Usage.Default)>
    <Editable(True), Browsable(False)>
    Friend Property CliNr() As Integer
        Get
            Return GetRowValue(Of Integer)("CliNr", 0)
        End Get
        Set(value As Integer)
            SetRowValue("CliNr", value)
        End Set
    End Property

    ''' <summary>
    ''' Geschäftsjahresnummer
    ''' </summary>
    ''' <value>Feld: deist_ges. 1</value>
    <DisplayName("Geschäftsjahr"), Description("Feld: deist_ges. 1")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="deist_ges", Usage:=Usage.Default)>
    <Editable(True), Browsable(False)>
    Friend Property BYNr() As Integer
        Get
            Return GetRowValue(Of Integer)("BYNr", 0)
        End Get
        Set(value As Integer)
            SetRowValue("BYNr", value)
        End Set
    End Property

    ''' <summary>
    ''' Kürzel mit max. 50 Zeichen, das beliebig ist. Die Einmaligkeit wird bei den einzelnen Feldern sichergestellt (unique)
    ''' </summary>
    ''' <value>Feld: deist_key. Beliebig</value>
    <DisplayName("Key"), Description("Feld: deist_key. Beliebig")>
    <Display(AutoGenerateField:=True, AutoGenerateFilter:=True)>
    <EntityMemberMetadata(FieldName:="deist_key", Usage:=Usage.Default, MaxLength:=50, IsPrimaryKey:=True, IsUnique:=True)>
    <Editable(True), Browsable(True)>
    Public Property SKey() As String
        Get
            Return GetRowValue(Of String)("SKey", String.Empty)
        End Get
        Private Set(value As String)
            SetRowValue("SKey", value)
        End Set
    End Property

    <Obsolete("Bitte verwenden Sie ab sofort das Property ""Manager""!" & vbCrLf & "Please use the ""Manager"" property from now on!", False)>
    <Browsable(False)>
    <[ReadOnly](True)>
    Public Overloads ReadOnly Property Application As Application
        Get
            Return Manager
        End Get
    End Property

    ''' <summary>
    ''' Gibt das aktuelle Objekt zurück
    ''' </summary>
    <Browsable(True)>
    <[ReadOnly](True)>
    Public Overloads ReadOnly Property Myself() As [Property]
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Kennung der Einstellung, der Teil des Schlüssels nach Mandant und Geschäftsjahr
    ''' </summary>
    Public Property Id As String
        Get
            ' Without a key there is nothing to derive, so an empty Id is returned and the cache
            ' stays empty.
            If SKey Is Nothing Then
                Return ""
            End If
            If _id = "" Then
                ' The second search starts after the first underscore, so "12_1_Foo" gives
                ' positions 2 and 4 and the Id "Foo". A key with fewer than two underscores ends
                ' with -1 and becomes the Id as a whole.
                Dim separatorPos As Integer = SKey.IndexOf("_"c)
                separatorPos = SKey.IndexOf("_"c, separatorPos + 1)
                _id = SKey.Substring(separatorPos + 1)
            End If
            Return _id
        End Get
        Set(value As String)
            ' Reading through the getter first derives the cached Id from SKey, so setting the
            ' same Id again neither rebuilds the key nor raises a notification.
            If Id <> value Then
                _id = value
                ' CreateKey reads Id, which now returns the new _id, and writes the rebuilt SKey.
                CreateKey()
                OnPropertyChanged("Name")
            End If
        End Set
    End Property

#End Region

#Region "Construction, Destruction, Clone"

    ''' <summary>
    ''' Dieser Konstruktor wird generiert. Er dient jedoch nur dazu, ein Interface zur 
    ''' Verfügung zu stellen. Als Basisklasse kann er nicht dienen, da die implizit 
    ''' aufgerufenen Konstruktoren des Basisrechners immer mit dem DataRow-Parameter 
    ''' und dem Application-Parameter aufgerufen werden
    ''' </summary>
    Public Sub New()
        _id = ""
    End Sub

#End Region

#Region "Logic"

    Protected Overrides Sub OnPropertyChanged(propertyName As String)
        Select Case propertyName
            ' A client or year change rebuilds SKey before the base notification runs, so the key
            ' already holds the new numbers.
            Case "CliNr", "BYNr"
                CreateKey()
        End Select
        MyBase.OnPropertyChanged(propertyName)
    End Sub

    Public Overrides Function ToString() As String
        Dim result As String = ""
        ' A blank key is left out, so a row without a key prints as "=value (Cl:…,BY:…)". With key
        ' "12_1_Foo" and value "x", the result is "12_1_Foo=x (Cl:12,BY:1)".
        If Not String.IsNullOrWhiteSpace(SKey) Then
            result &= SKey
        End If
        If Value IsNot Nothing Then
            result = result & "=" & Value.ToString()
        Else
            result &= "="
        End If
        result = result & " (Cl:" & CliNr.ToString() & ",BY:" & BYNr.ToString() & ")"
        Return result
    End Function

    Friend Sub CreateKey()
        Dim key As String = ""
        ' Both numbers use the invariant culture and are left out only when negative. CliNr 12,
        ' BYNr 1 and Id "Foo" give "12_1_Foo", which the Id getter splits back at the second
        ' underscore.
        If CliNr >= 0 Then
            key = key & CliNr.ToString(CultureInfo.InvariantCulture) & "_"
        End If
        If BYNr >= 0 Then
            key = key & BYNr.ToString(CultureInfo.InvariantCulture) & "_"
        End If
        ' Reading Id here may first derive it from the current SKey while _id is still empty.
        key &= Id
        SKey = key
    End Sub

    Protected Overrides Function Validating() As Boolean
        Return False
    End Function

    Protected Overrides Function DeleteReferenceData() As Boolean
        Return True
    End Function

    Protected Overrides Function SaveReferenceData() As Boolean
        Return True
    End Function

#End Region

#Region "Comparison"

    Public Overrides Function Equals(obj As Object) As Boolean
        ' Requires exactly the same runtime type, so an instance of a derived type never equals a
        ' plain [Property].
        If obj Is Nothing OrElse Not Me.GetType().Equals(obj.GetType()) Then
            Return False
        End If
        Dim other As [Property] = CType(obj, [Property])
        If CliNr <> other.CliNr Then
            Return False
        ElseIf BYNr <> other.BYNr Then
            Return False
        End If
        ' Id comparison ignores case ordinally, which fits GetHashCode hashing the upper-invariant
        ' Id.
        Return Id.Equals(other.Id, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Hides Object.Equals for this type. A Nothing second argument gives False even when the first
    ''' is Nothing too, so the = operator checks for Nothing itself.
    ''' </summary>
    Public Overloads Shared Function Equals(objA As Object, objB As Object) As Boolean
        If objB Is Nothing Then
            Return False
        End If
        If objA Is Nothing OrElse Not objA.GetType().Equals(objB.GetType()) Then
            Return False
        End If
        Dim first As [Property] = CType(objA, [Property])
        Dim second As [Property] = CType(objB, [Property])
        Return first.Equals(second)
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Only Id feeds the hash, so settings with the same Id but a different client or year
        ' share a hash while staying unequal.
        Return Id.ToUpperInvariant().GetHashCode()
    End Function

    ''' <summary>
    ''' Orders Nothing before any instance, and otherwise by Id with a current-culture,
    ''' case-insensitive comparison. CliNr and BYNr are ignored.
    ''' </summary>
    Public Shared Function Compare(x As [Property], y As [Property]) As Integer
        If x Is Nothing Then
            If y Is Nothing Then
                Return 0
            End If
            Return -1
        ElseIf y Is Nothing Then
            Return 1
        End If
        Return String.Compare(x.Id, y.Id, StringComparison.CurrentCultureIgnoreCase)
    End Function

    Public Shared Operator =(objA As [Property], objB As [Property]) As Boolean
        ' A Nothing left operand equals only Nothing.
        If objA Is Nothing Then
            Return objB Is Nothing
        End If
        Return objA.Equals(objB)
    End Operator

    Public Shared Operator <>(objA As [Property], objB As [Property]) As Boolean
        ' Mirrors =, so a Nothing left operand differs from everything except Nothing.
        If objA Is Nothing Then
            Return objB IsNot Nothing
        End If
        Return Not objA.Equals(objB)
    End Operator

#End Region

End Class
