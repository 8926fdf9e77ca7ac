''' <summary>
''' Copies one search-result DataRow into read-only fields at construction, so later reads never
''' touch the row. The row must carry Key, ParentKey, GrpNodeKey, SubGrpNodeKey, TvType and Name
''' columns.
''' </summary>
Public Class SearchResultItem

    Public Sub New(row As DataRow)
        ' Key is read with no DBNull check, so it must always be present; the columns below map
        ' DBNull to an empty string, or to 0 for TvType.
        _Key = CStr(row("Key"))
        _ParentKey = If(IsDBNull(row("ParentKey")), String.Empty, CStr(row("ParentKey")))
        _GrpNodeKey = If(IsDBNull(row("GrpNodeKey")), String.Empty, CStr(row("GrpNodeKey")))
        _SubGrpNodeKey = If(IsDBNull(row("SubGrpNodeKey")), String.Empty, CStr(row("SubGrpNodeKey")))
        _TvType = If(IsDBNull(row("TvType")), 0, CInt(row("TvType")))
        _Name = If(IsDBNull(row("Name")), String.Empty, CStr(row("Name")))
    End Sub

    Private _Key As String
    Public ReadOnly Property Key() As String
        Get
            Return _Key
        End Get
    End Property

    Private _ParentKey As String
    Public ReadOnly Property ParentKey() As String
        Get
            Return _ParentKey
        End Get
    End Property

    Private _GrpNodeKey As String
    Public ReadOnly Property GrpNodeKey() As String
        Get
            Return _GrpNodeKey
        End Get
    End Property

    Private _SubGrpNodeKey As String
    Public ReadOnly Property SubGrpNodeKey() As String
        Get
            Return _SubGrpNodeKey
        End Get
    End Property

    Private _TvType As Integer
    Public ReadOnly Property TvType() As Integer
        Get
            Return _TvType
        End Get
    End Property

    Private _Name As String
    Public ReadOnly Property Name() As String
        Get
            Return _Name
        End Get
    End Property

    ''' <summary>
    ''' Lists and combo boxes that show an object's text display the result by its Name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.Name
    End Function

End Class
