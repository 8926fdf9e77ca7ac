' Represents one row of table def_extd, a connection to an external financial accounting system
' with its client, fiscal year, dates, number range and compression setting. Each stored property
' reads or writes a named column through GetRowValue or SetRowValue, and the getters fall back to
' a fixed default when the column has no value. The Fibu* and compression properties expose the
' same columns under Ixtelix.Common.UI.IFibuConnection. OnPropertyChanged forwards each column's
' change notification to the wrapper names, so bindings on either name refresh. Equality, hashing
' and ordering are all based on ConnectionInfo.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Ixtelix.Data
Imports Ixtelix.Core

''' <summary>
''' Enthält die FibuConnection Daten vom Server.
''' Klasse für den Datensatz.
''' </summary>
<ComVisible(True), ClassInterface(ClassInterfaceType.None), ComDefaultInterface(GetType(IFibuConnection)), Guid("9EE789C9-DD46-4196-BBCF-7FF24BEED47E")>
<[DisplayName]("Fibuverzeichnis"), [Description]("Tabelle: def_extd. Speichert Fibu Mandant und Geschäftsjahr")>
<GridEditableAttribute(False)>
<EntityClassMetadata(TableName:="def_extd", DataTableName:="FibuConnections", ConflictOption:=ConflictOption.OverwriteChanges, FilteringOnServer:=False)> _
Public Class FibuConnection
    Inherits DataRowObject(Of Application)
    Implements IComparable(Of FibuConnection), IComboBoxSource, Ixtelix.Common.UI.IFibuConnection, IFibuConnection

#Region "Konstruktoren (Ctor)"

    ''' <summary>
    ''' Erzeugt einen neue unitialisierten Datensatz.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Returns the object as string for DisplayMember (needed for IComboBoxSource)
    ''' </summary>
    ReadOnly Property CboDisplayMember() As String Implements IComboBoxSource.CboDisplayMember
        Get
            ' ToString is not overridden in this class, so the combo text comes from the base
            ' class's ToString.
            Return ToString()
        End Get
    End Property

    ''' <summary>
    ''' Returns the object as object for ValueMember (needed for IComboBoxSource)
    ''' </summary>
    ReadOnly Property CboValueMember() As Object Implements IComboBoxSource.CboValueMember
        Get
            ' The record itself is the combo value, so a selected entry hands back the
            ' FibuConnection object rather than a copy of one column.
            Return Me
        End Get
    End Property

#End Region

#Region "Überschriebene Methoden von DataRowObject"

    ''' <summary>
    ''' Updates Dependencies...
    ''' </summary>
    ''' <param name="propertyName"></param>
    Protected Overrides Sub OnPropertyChanged(ByVal propertyName As String)

        ' Propagate changes from the stored columns to the dependent interface properties.
        Select Case propertyName
            ' Each stored column raises a second notification under the name of the wrapper
            ' property that reads it, so a binding to FibuConnectionInfo refreshes when
            ' ConnectionInfo changes.
            Case "ConnectionInfo"
                Me.OnPropertyChanged("FibuConnectionInfo")
            Case "DateFrom"
                Me.OnPropertyChanged("FibuDateFrom")
            Case "DateTo"
                Me.OnPropertyChanged("FibuDateTo")
            Case "NumberRange"
                Me.OnPropertyChanged("FibuNumberRange")
            ' Both CompressOption and IsCompressed derive from Compacted, so a change to Compacted
            ' announces both.
            Case "Compacted"
                Me.OnPropertyChanged("CompressOption")
                Me.OnPropertyChanged("IsCompressed")
        End Select
        ' The nested Me.OnPropertyChanged calls pass wrapper names, which match no Case, so they
        ' go straight to the base and do not loop. The base call for the original name runs after
        ' the dependent notifications.
        MyBase.OnPropertyChanged(propertyName)
    End Sub

    ''' <summary>
    ''' Löschen von Unterdaten.
    ''' </summary>
    ''' <returns>Resultat der Operation.</returns>
    ''' <remarks>Wird nach DeleteData aufgerufen.</remarks>
    Protected Overrides Function DeleteReferenceData() As Boolean
        ' There are no child rows to delete, so returning True lets the delete finish.
        Return True
    End Function

    ''' <summary>
    ''' Speichern von Unterdaten.
    ''' </summary>
    ''' <returns>Resultat der Operation.</returns>
    ''' <remarks>Wird nach SaveData aufgerufen.</remarks>
    Protected Overrides Function SaveReferenceData() As Boolean
        ' There are no child rows to save, so returning True lets the save finish.
        Return True
    End Function

    ''' <summary>
    ''' Prüfungen für Datensatzgültigkeit.
    ''' </summary>
    ''' <returns>Resultat der Operation.</returns>
    ''' <remarks>Wird vor DeleteData und SaveData aufgerufen.</remarks>
    Protected Overrides Function Validating() As Boolean
        ' No record-level checks are made here. Returning True never blocks a save or a delete.
        Return True
    End Function

#End Region

#Region "Überschriebene Base Methoden (Equals, Compare, CompareTo, ==, !=, GetHashCode)"

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' The check uses the exact runtime type, so an instance of a derived type is never equal
        ' to a plain FibuConnection. This keeps a.Equals(b) and b.Equals(a) in agreement.
        If ((obj Is Nothing) OrElse (Me.GetType().Equals(obj.GetType()) = False)) Then
            Return False
        End If

        ' Two records with the same ConnectionInfo are equal even if their Key, Id or other
        ' columns differ.
        Return CType(obj, FibuConnection).ConnectionInfo = ConnectionInfo
    End Function

    ''' <summary>
    ''' Unlike the = operator below, this shared overload returns False when both arguments are
    ''' Nothing. It hides Object.Equals(Object, Object) for calls made through FibuConnection.
    ''' </summary>
    Public Overloads Shared Function Equals(ByVal a As Object, ByVal b As Object) As Boolean
        If (b Is Nothing) OrElse ((a Is Nothing) OrElse (a.GetType().Equals(b.GetType()) = False)) Then
            Return False
        End If

        ' Both arguments have already been checked to share one runtime type. If that type is not
        ' FibuConnection, for example two strings, these casts throw InvalidCastException.
        Dim objA As FibuConnection = CType(a, FibuConnection)
        Dim objB As FibuConnection = CType(b, FibuConnection)

        Return objA.Equals(objB)
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Upper-casing gives values that differ only in letter case the same hash. For example,
        ' "abc" and "ABC" both hash as "ABC".
        Return ConnectionInfo.ToUpperInvariant.GetHashCode
    End Function

    ''' <summary>
    ''' Nothing sorts before any record, and two Nothing arguments count as equal. For example,
    ''' Compare(Nothing, x) is -1 and Compare(x, Nothing) is 1.
    ''' </summary>
    Public Overloads Shared Function Compare(ByVal a As FibuConnection, ByVal b As FibuConnection) As Integer
        If a Is Nothing Then
            If b Is Nothing Then
                Return 0
            Else
                Return -1
            End If
        Else
            If b Is Nothing Then
                Return 1
            End If
            ' String.Compare with two arguments is culture-sensitive and case-sensitive, so the
            ' sort order follows the current culture's rules for ConnectionInfo.
            Return String.Compare(a.ConnectionInfo, b.ConnectionInfo)
        End If
    End Function

    ''' <summary>
    ''' With a Nothing left side, = returns True only when the right side is Nothing too.
    ''' </summary>
    Public Shared Operator =(ByVal objA As FibuConnection, ByVal objB As FibuConnection) As Boolean
        If objA Is Nothing Then
            Return objB Is Nothing
        Else
            ' When objB is Nothing, Equals returns False through its own Nothing check.
            Return objA.Equals(objB)
        End If
    End Operator

    ''' <summary>
    ''' With a Nothing left side, &lt;&gt; returns True only when the right side is a record.
    ''' </summary>
    Public Shared Operator <>(ByVal objA As FibuConnection, ByVal objB As FibuConnection) As Boolean
        If objA Is Nothing Then
            Return objB IsNot Nothing
        Else
            Return objA.Equals(objB) = False
        End If
    End Operator

    Public Function CompareTo(ByVal other As FibuConnection) As Integer Implements System.IComparable(Of FibuConnection).CompareTo
        ' This delegates to the shared Compare, so passing Nothing returns 1 and the record sorts
        ' after it.
        Return Compare(Me, other)
    End Function

#End Region

    'Von der IFibuConnection interface
#Region "Interface Ixtelix.Common.UI.IFibuConnection - Properties"


    ''' <summary>
    ''' ConnectionInfo
    ''' </summary>
    Public Property FibuConnectionInfo As String Implements Ixtelix.Common.UI.IFibuConnection.FibuConnectionInfo
        Get
            ' The Fibu* properties store nothing themselves. Reads and writes go to the same
            ' column as the underlying property, and the notifications come from the mapping in
            ' OnPropertyChanged.
            Return ConnectionInfo
        End Get
        Set(value As String)
            ConnectionInfo = value
        End Set
    End Property

    ''' <summary>
    ''' DateFrom
    ''' </summary>
    Public Property FibuDateFrom As Date Implements Ixtelix.Common.UI.IFibuConnection.FibuDateFrom
        Get
            Return DateFrom
        End Get
        Set(value As Date)
            DateFrom = value
        End Set
    End Property

    ''' <summary>
    ''' DateTo
    ''' </summary>
    Public Property FibuDateTo As Date Implements Ixtelix.Common.UI.IFibuConnection.FibuDateTo
        Get
            Return DateTo
        End Get
        Set(value As Date)
            DateTo = value
        End Set
    End Property

    ''' <summary>
    ''' NumberRange
    ''' </summary>
    Public Property FibuNumberRange As String Implements Ixtelix.Common.UI.IFibuConnection.FibuNumberRange
        Get
            Return NumberRange
        End Get
        Set(value As String)
            NumberRange = value
        End Set
    End Property

    ''' <summary>
    ''' Compacted
    ''' </summary>
    Public Property CompressOption As Ixtelix.Common.UI.CompressOption Implements Ixtelix.Common.UI.IFibuConnection.CompressOption
        Get
            ' The integer is cast to the enum without a check. A number with no matching member
            ' comes back as an unnamed enum value.
            Return CType(Compacted, Ixtelix.Common.UI.CompressOption)
        End Get
        Set(value As Ixtelix.Common.UI.CompressOption)
            ' The enum is stored as its underlying integer in the Compacted column.
            Compacted = CType(value, Integer)
        End Set
    End Property

    ''' <summary>
    ''' Compacted
    ''' </summary>
    Public Property IsCompressed As Boolean Implements Ixtelix.Common.UI.IFibuConnection.IsCompressed
        Get
            ' Compress and CompressDetailed count as compressed. Every other value, including
            ' numbers with no enum member, counts as not compressed.
            Select Case CType(Compacted, Ixtelix.Common.UI.CompressOption)
                Case Ixtelix.Common.UI.CompressOption.Compress, Ixtelix.Common.UI.CompressOption.CompressDetailed
                    Return True
                Case Else
                    Return False
            End Select
        End Get
        Set(value As Boolean)
            ' Setting True always writes Compress. A record holding CompressDetailed that is set
            ' to True therefore changes to Compress.
            If value = True Then
                Compacted = Ixtelix.Common.UI.CompressOption.Compress
            Else
                ' Setting False writes No, whatever compression value was stored before.
                Compacted = Ixtelix.Common.UI.CompressOption.No
            End If
        End Set
    End Property


#End Region

#Region "Interface Ixtelix.Common.UI.IFibuConnection - Methoden"

    Sub Cancel() Implements Ixtelix.Common.UI.IFibuConnection.Cancel
        ' Cancel, Save and Delete through Ixtelix.Common.UI.IFibuConnection always throw; Save
        ' overloads, so the base Save(flag) stays callable on the record.
        Throw New NotSupportedException()
    End Sub

    Overloads Sub Save() Implements Ixtelix.Common.UI.IFibuConnection.Save
        Throw New NotSupportedException()
    End Sub

    Function Delete() As Boolean Implements Ixtelix.Common.UI.IFibuConnection.Delete
        Throw New NotSupportedException()
    End Function

#End Region

#Region "Implementierung von Properties Interface IFibuConnection"

    ''' <summary>
    ''' The DataObjectField attribute marks Key as primary key and identity.
    ''' </summary>
    <DataObjectField(True, True)>
    Public ReadOnly Property Key As String Implements IFibuConnection.Key
        Get
            ' An empty column reads as an empty string. ItemByKey in FibuConnections treats that
            ' as no match for a blank search key.
            Return GetRowValue(Of String)("Key", "")
        End Get
    End Property

    <DataObjectField(False, False)>
    Public ReadOnly Property Id As Integer Implements IFibuConnection.Id
        Get
            ' An empty column reads as 0. FibuConnections.ItemById returns Nothing for ids of 0 or
            ' below, so such a record is never found by id.
            Return GetRowValue(Of Integer)("Id", 0)
        End Get
    End Property

    ''' <summary>
    ''' The attribute declares this column not nullable with a length of 40. It is the value that
    ''' Equals, GetHashCode and Compare work on.
    ''' </summary>
    <DataObjectField(True, False, False, 40)>
    Public Property ConnectionInfo As String Implements IFibuConnection.ConnectionInfo
        Get
            Return GetRowValue(Of String)("ConnectionInfo", "")
        End Get
        Set(Value As String)
            SetRowValue("ConnectionInfo", Value)
        End Set
    End Property

    <DataObjectField(True, False, False, 32)>
    Public Property Username As String Implements IFibuConnection.Username
        Get
            Return GetRowValue(Of String)("Username", "")
        End Get
        Set(Value As String)
            SetRowValue("Username", Value)
        End Set
    End Property

    <DataObjectField(True, False, False, 32)>
    Public Property Password As String Implements IFibuConnection.Password
        Get
            Return GetRowValue(Of String)("Password", "")
        End Get
        Set(Value As String)
            SetRowValue("Password", Value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the string columns, the attribute marks this integer column as nullable. An empty
    ''' value reads as 0.
    ''' </summary>
    <DataObjectField(True, False, True)>
    Public Property ExternalClientNumber As Integer Implements IFibuConnection.ExternalClientNumber
        Get
            Return GetRowValue(Of Integer)("ExternalClientNumber", 0)
        End Get
        Set(Value As Integer)
            SetRowValue("ExternalClientNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' Nullable per the attribute, like ExternalClientNumber. An empty value reads as 0.
    ''' </summary>
    <DataObjectField(True, False, True)>
    Public Property ExternalBusinessYearNr As Integer Implements IFibuConnection.ExternalBusinessYearNr
        Get
            Return GetRowValue(Of Integer)("ExternalBusinessYearNr", 0)
        End Get
        Set(Value As Integer)
            SetRowValue("ExternalBusinessYearNr", Value)
        End Set
    End Property

    <DataObjectField(True, False, False, 80)>
    Public Property WebserviceUrl As String Implements IFibuConnection.WebserviceUrl
        Get
            Return GetRowValue(Of String)("WebserviceUrl", "")
        End Get
        Set(Value As String)
            SetRowValue("WebserviceUrl", Value)
        End Set
    End Property

    <DataObjectField(True, False, False, 80)>
    Public Property WebserviceOwner As String Implements IFibuConnection.WebserviceOwner
        Get
            Return GetRowValue(Of String)("WebserviceOwner", "")
        End Get
        Set(Value As String)
            SetRowValue("WebserviceOwner", Value)
        End Set
    End Property

    <DataObjectField(True, False, False, 255)>
    Public Property Reserve1 As String Implements IFibuConnection.Reserve1
        Get
            Return GetRowValue(Of String)("Reserve1", "")
        End Get
        Set(Value As String)
            SetRowValue("Reserve1", Value)
        End Set
    End Property

    <DataObjectField(True, False, False, 255)>
    Public Property Reserve2 As String Implements IFibuConnection.Reserve2
        Get
            Return GetRowValue(Of String)("Reserve2", "")
        End Get
        Set(Value As String)
            SetRowValue("Reserve2", Value)
        End Set
    End Property

    <DataObjectField(True, False, False)>
    Public Property DateFrom As Date Implements IFibuConnection.DateFrom
        Get
            ' An empty column reads as 1 January 1900 rather than Date.MinValue.
            Return GetRowValue(Of Date)("DateFrom", #1/1/1900#)
        End Get
        Set(Value As Date)
            SetRowValue("DateFrom", Value)
        End Set
    End Property

    <DataObjectField(True, False, False)>
    Public Property DateTo As Date Implements IFibuConnection.DateTo
        Get
            ' An empty column uses the same 1900 default as DateFrom.
            Return GetRowValue(Of Date)("DateTo", #1/1/1900#)
        End Get
        Set(Value As Date)
            SetRowValue("DateTo", Value)
        End Set
    End Property

    <DataObjectField(True, False, False, 255)>
    Public Property NumberRange As String Implements IFibuConnection.NumberRange
        Get
            Return GetRowValue(Of String)("NumberRange", "")
        End Get
        Set(Value As String)
            SetRowValue("NumberRange", Value)
        End Set
    End Property

    <DataObjectField(True, False, False)>
    Public Property FibuType As Integer Implements IFibuConnection.FibuType
        Get
            Return GetRowValue(Of Integer)("FibuType", 0)
        End Get
        Set(Value As Integer)
            SetRowValue("FibuType", Value)
        End Set
    End Property

    <DataObjectField(True, False, False)>
    Public Property Compacted As Integer Implements IFibuConnection.Compacted
        Get
            ' An empty column reads as 0, which feeds the CompressOption and IsCompressed casts.
            Return GetRowValue(Of Integer)("Compacted", 0)
        End Get
        Set(Value As Integer)
            SetRowValue("Compacted", Value)
        End Set
    End Property

    Public ReadOnly Property Application As Ixtelix.Columna.Api.Application Implements IFibuConnection.Application
        Get
            ' The value comes from the Manager property inherited from the base class.
            Return Manager
        End Get
    End Property

    ''' <summary>
    ''' The record itself is exposed as a browsable read-only property, so a binding or grid column
    ''' can reach the whole object by name.
    ''' </summary>
    <Browsable(True), [ReadOnly](True)>
    Public ReadOnly Property Myself As FibuConnection
        Get
            Return Me
        End Get
    End Property

#End Region

End Class
