' Holds a set of on/off options that decide which values and texts are taken over, plus a target
' group and subgroup. The flags and the two group keys are written as XML attributes, while the
' Group objects are excluded from XML, so a saved instance round-trips by key only. Assigning
' Group or SubGroup also updates the matching key. After deserialization, the Group properties
' stay Nothing until they are assigned, even when a key is present.
Imports Ixtelix.Columna.Api
Imports System.Xml.Serialization
Imports System.ComponentModel

<Serializable()> _
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Runtime.InteropServices.Guid("85D28D35-8E46-4E1E-8BE8-D001C0AEA2C5")> _
Public Class OverTakeOptions

    Private _applyAnbuInitialValue As Boolean
    Private _applySetBookingTextAsAssetName As Boolean
    Private _applyFibuInitialValue As Boolean
    Private _applyBebuInitialValue As Boolean
    ''' <summary>
    ''' Starts True to match its DefaultValue(True): XmlSerializer omits an attribute equal to its
    ''' DefaultValue, so on load the missing attribute leaves this initializer in force, and
    ''' changing one without the other would flip the loaded value.
    ''' </summary>
    Private _applyPurchasePrice As Boolean = True
    Private _applyMarketValue As Boolean
    Private _applyInsuranceValue As Boolean
    Private _importPersonalAccount As Boolean
    ''' <summary>
    ''' Also True, matching DefaultValue(True) on ApplySetOPTextAsComment for the same reason.
    ''' </summary>
    Private _applySetOPTextAsComment As Boolean = True

    ''' <summary>
    ''' The plain keys are the serialized form of the groups; they may be Nothing until set, which
    ''' the getters hide.
    ''' </summary>
    Private _groupKey As String
    Private _subGroupKey As String
    ''' <summary>
    ''' Object references cached by the Group and SubGroup setters; not serialized to XML.
    ''' </summary>
    Private _group As Group
    Private _subGroup As Group

    ''' <summary>
    ''' With DefaultValue(False), a False flag is left out of the XML entirely and reads back as the
    ''' field's default False.
    ''' </summary>
    <XmlAttribute()> _
    <Browsable(True)> _
    <DefaultValue(False)> _
    Public Property ApplySetBookingTextAsAssetName() As Boolean
        Get
            Return _applySetBookingTextAsAssetName
        End Get
        Set(ByVal value As Boolean)
            _applySetBookingTextAsAssetName = value
        End Set
    End Property

    <XmlAttribute()> _
    <Browsable(True)> _
    <DefaultValue(False)> _
    Public Property ApplyAnbuInitialValue() As Boolean
        Get
            Return _applyAnbuInitialValue
        End Get
        Set(ByVal value As Boolean)
            _applyAnbuInitialValue = value
        End Set
    End Property

    <XmlAttribute()> _
    <Browsable(True)> _
    <DefaultValue(False)> _
    Public Property ApplyFibuInitialValue() As Boolean
        Get
            Return _applyFibuInitialValue
        End Get
        Set(ByVal value As Boolean)
            _applyFibuInitialValue = value
        End Set
    End Property

    <XmlAttribute()> _
    <Browsable(True)> _
    <DefaultValue(False)> _
    Public Property ApplyBebuInitialValue() As Boolean
        Get
            Return _applyBebuInitialValue
        End Get
        Set(ByVal value As Boolean)
            _applyBebuInitialValue = value
        End Set
    End Property

    <XmlAttribute()> _
    <Browsable(True)> _
    <DefaultValue(True)> _
    Public Property ApplyPurchasePrice() As Boolean
        Get
            Return _applyPurchasePrice
        End Get
        Set(ByVal value As Boolean)
            _applyPurchasePrice = value
        End Set
    End Property

    <XmlAttribute()> _
    <Browsable(True)> _
    <DefaultValue(False)> _
    Public Property ApplyMarketValue() As Boolean
        Get
            Return _applyMarketValue
        End Get
        Set(ByVal value As Boolean)
            _applyMarketValue = value
        End Set
    End Property

    <XmlAttribute()> _
    <Browsable(True)> _
    <DefaultValue(False)> _
    Public Property ApplyInsuranceValue() As Boolean
        Get
            Return _applyInsuranceValue
        End Get
        Set(ByVal value As Boolean)
            _applyInsuranceValue = value
        End Set
    End Property

    <XmlAttribute()> _
    <Browsable(True)> _
    <DefaultValue(False)> _
    Public Property ImportPersonalAccount() As Boolean
        Get
            Return _importPersonalAccount
        End Get
        Set(ByVal value As Boolean)
            _importPersonalAccount = value
        End Set
    End Property

    <XmlAttribute()> _
    <Browsable(True)> _
    <DefaultValue(True)> _
    Public Property ApplySetOPTextAsComment() As Boolean
        Get
            Return _applySetOPTextAsComment
        End Get
        Set(ByVal value As Boolean)
            _applySetOPTextAsComment = value
        End Set
    End Property

    <XmlAttribute()> _
    <Browsable(True)> _
    <DefaultValue("")> _
    Public Property GroupKey() As String
        Get
            ' Returns "" for Nothing, so with DefaultValue("") an unset key and an empty key both
            ' stay out of the XML.
            Return If(_groupKey Is Nothing, "", _groupKey)
        End Get
        Set(ByVal value As String)
            ' Writing the key leaves _group unchanged; only the Group setter keeps key and object
            ' in step.
            _groupKey = value
        End Set
    End Property

    <XmlAttribute()> _
    <Browsable(True)> _
    <DefaultValue("")> _
    Public Property SubGroupKey() As String
        Get
            Return If(_subGroupKey Is Nothing, "", _subGroupKey)
        End Get
        Set(ByVal value As String)
            _subGroupKey = value
        End Set
    End Property

    ''' <summary>
    ''' Ignored by XmlSerializer: after loading, Group is Nothing even when GroupKey was restored.
    ''' </summary>
    <XmlIgnore()> _
    <Browsable(True)> _
    Public Property Group() As Group
        Get
            Return _group
        End Get
        Set(ByVal value As Group)
            _group = value
            ' Clearing the group also clears the key, so a later save writes no stale key; e.g.
            ' Group = Nothing turns GroupKey into "".
            If _group Is Nothing Then
                _groupKey = ""
            Else
                _groupKey = _group.Key
            End If
        End Set
    End Property

    <XmlIgnore()> _
    <Browsable(True)> _
    Public Property SubGroup() As Group
        Get
            Return _subGroup
        End Get
        Set(ByVal value As Group)
            ' Same sync as Group: the key follows the object's Key, or becomes "" when cleared.
            _subGroup = value
            If _subGroup Is Nothing Then
                _subGroupKey = ""
            Else
                _subGroupKey = _subGroup.Key
            End If
        End Set
    End Property

End Class
