' Holds the key, name, tree type code and sort number of one tree entry read from a DataRow, and
' can write a new sort number back to table anl_str. ToString returns the name, so lists show it.
Imports Ixtelix.Columna.Dal

Public Class SortTreeNode
    Private _Key As String
    Private _Name As String
    Private _TvType As Integer
    Private _SortNr As Integer

    ''' <summary>
    ''' A null Name, TvType or SortNr becomes an empty string, -1 or 0; Key is taken as it is.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _Key = row("Key")
        _Name = If(IsDBNull(row("Name")), String.Empty, row("Name"))
        _TvType = If(IsDBNull(row("TvType")), -1, row("TvType"))
        SortNr = If(IsDBNull(row("SortNr")), 0, row("SortNr"))
    End Sub

    Public ReadOnly Property Key As String
        Get
            Return _Key
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    Public ReadOnly Property TvType As Integer
        Get
            Return _TvType
        End Get
    End Property

    Public Property SortNr As Integer
        Get
            Return _SortNr
        End Get
        Set(ByVal value As Integer)
            _SortNr = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return Name
    End Function

    ''' <summary>
    ''' Sets the property first and then sends the UPDATE through the shared AnlDataSet instance.
    ''' Quotes in Key are doubled, so a'b is written as a''b.
    ''' </summary>
    Public Sub UpdateSortNr(newSortNr As Integer)
        SortNr = newSortNr
        Dim sql = String.Format("UPDATE [anl_str] SET [astr_sort] = {0} WHERE [astr_key] = '{1}'", SortNr, Key.Replace("'", "''"))
        AnlDataSet.GetInstance.ExecuteScalar(sql)
    End Sub
End Class
