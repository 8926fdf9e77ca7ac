' Computes aggregate asset figures for the selected tree node and exposes them as change-notifying
' properties for binding. Setting SelNode triggers OnPropertyChanged, which first picks the three
' key column names for the client's tree type. It then either sums over the node's direct children
' (client node) or queries the node itself, and finally derives the ratios. Each figure comes from
' a separate scalar SQL query against anl_str built with String.Format and the escaped node key,
' so ParentKey, GrpKey and SubGrpKey must be set before any query runs.
Imports Ixtelix.Columna.Dal

Imports System.ComponentModel
Public Class NodeDetailsViewModel
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Backing field for SelNode; a change here is what triggers recalculation of every figure
    ''' below.
    ''' </summary>
    Private _selnode As Api.ITreeNode

    ''' <summary>
    ''' Backing fields for the computed figures; the calculation methods write them only through
    ''' their properties, so each change raises PropertyChanged.
    ''' </summary>
    Private _totalAssets As Integer
    Private _totalDeprctAssets As Integer
    Private _initialAnbu As Double
    Private _initialFibu As Double
    Private _initialKore As Double
    Private _residualAnbu As Double
    Private _residualFibu As Double
    Private _residualKore As Double
    Private _residualNotOverDeprcKore As Double
    Private _ratioResidualInitialAnbu As Double
    Private _ratioResidualInitialFibu As Double
    Private _ratioResidualInitialKore As Double
    Private _ratioResidualInitialNotOverDeprcKore As Double
    Private _ratioResidualFibuKore As Double

    Public WinTop As Double
    Public WinLeft As Double

    ''' <summary>
    ''' Bracketed column names that DefineColumnNames picks per tree type; every query splices them
    ''' into its WHERE clause as column identifiers, not as escaped values.
    ''' </summary>
    Private Property ParentKey As String
    Private Property GrpKey As String
    Private Property SubGrpKey As String

    Private _App As Api.Application

    ''' <summary>
    ''' Rejecting Nothing here lets App and Client be dereferenced later without checking App
    ''' itself.
    ''' </summary>
    Sub New(app As Application)
        If app Is Nothing Then Throw New ArgumentNullException("app")
        Me._App = app
    End Sub

    Public ReadOnly Property App As Application
        Get
            Return Me._App
        End Get
    End Property

    ''' <summary>
    ''' Read fresh on each use, so the tree type reflects whichever client is selected at the moment
    ''' SelNode changes.
    ''' </summary>
    Private ReadOnly Property Client As Api.Client
        Get
            Return Me.App.SelectedClient
        End Get
    End Property

    Public Property SelNode As ITreeNode
        Get
            Return _selnode
        End Get
        Set(value As ITreeNode)
            ' Object.Equals skips recalculation when the same node is assigned again; a refresh
            ' needs a different value to be set first.
            If Not Object.Equals(_selnode, value) Then
                _selnode = value
                Me.OnPropertyChanged("SelNode")
            End If
        End Set
    End Property

    Public Property TotalAssets As Integer
        Get
            Return _totalAssets
        End Get
        Set(value As Integer)
            ' Setters raise PropertyChanged only on an actual change; the Double setters compare
            ' exactly, so any difference counts, however small.
            If _totalAssets <> value Then
                _totalAssets = value
                Me.OnPropertyChanged("TotalAssets")
            End If
        End Set
    End Property

    Public Property TotalDeprctAssets As Integer
        Get
            Return _totalDeprctAssets
        End Get
        Set(value As Integer)
            If _totalDeprctAssets <> value Then
                _totalDeprctAssets = value
                Me.OnPropertyChanged("TotalDeprctAssets")
            End If
        End Set
    End Property

    Public Property InitialAnbu As Double
        Get
            Return _initialAnbu
        End Get
        Set(value As Double)
            If _initialAnbu <> value Then
                _initialAnbu = value
                Me.OnPropertyChanged("InitialAnbu")
            End If
        End Set
    End Property

    Public Property InitialFibu As Double
        Get
            Return _initialFibu
        End Get
        Set(value As Double)
            If _initialFibu <> value Then
                _initialFibu = value
                Me.OnPropertyChanged("InitialFibu")
            End If
        End Set
    End Property

    Public Property InitialKore As Double
        Get
            Return _initialKore
        End Get
        Set(value As Double)
            If _initialKore <> value Then
                _initialKore = value
                Me.OnPropertyChanged("InitialKore")
            End If
        End Set
    End Property

    Public Property ResidualAnbu As Double
        Get
            Return _residualAnbu
        End Get
        Set(value As Double)
            If _residualAnbu <> value Then
                _residualAnbu = value
                Me.OnPropertyChanged("ResidualAnbu")
            End If
        End Set
    End Property

    Public Property ResidualFibu As Double
        Get
            Return _residualFibu
        End Get
        Set(value As Double)
            If _residualFibu <> value Then
                _residualFibu = value
                Me.OnPropertyChanged("ResidualFibu")
            End If
        End Set
    End Property

    Public Property ResidualKore As Double
        Get
            Return _residualKore
        End Get
        Set(value As Double)
            If _residualKore <> value Then
                _residualKore = value
                Me.OnPropertyChanged("ResidualKore")
            End If
        End Set
    End Property

    Public Property ResidualNotOverDeprcKore As Double
        Get
            Return _residualNotOverDeprcKore
        End Get
        Set(value As Double)
            If _residualNotOverDeprcKore <> value Then
                _residualNotOverDeprcKore = value
                Me.OnPropertyChanged("ResidualNotOverDeprcKore")
            End If
        End Set
    End Property

    Public Property RatioResidualInitialAnbu As Double
        Get
            Return _ratioResidualInitialAnbu
        End Get
        Set(value As Double)
            If _ratioResidualInitialAnbu <> value Then
                _ratioResidualInitialAnbu = value
                Me.OnPropertyChanged("RatioResidualInitialAnbu")
            End If
        End Set
    End Property

    Public Property RatioResidualInitialFibu As Double
        Get
            Return _ratioResidualInitialFibu
        End Get
        Set(value As Double)
            If _ratioResidualInitialFibu <> value Then
                _ratioResidualInitialFibu = value
                Me.OnPropertyChanged("RatioResidualInitialFibu")
            End If
        End Set
    End Property

    Public Property RatioResidualInitialKore As Double
        Get
            Return _ratioResidualInitialKore
        End Get
        Set(value As Double)
            If _ratioResidualInitialKore <> value Then
                _ratioResidualInitialKore = value
                Me.OnPropertyChanged("RatioResidualInitialKore")
            End If
        End Set
    End Property

    Public Property RatioResidualInitialNotOverDeprcKore As Double
        Get
            Return _ratioResidualInitialNotOverDeprcKore
        End Get
        Set(value As Double)
            If _ratioResidualInitialNotOverDeprcKore <> value Then
                _ratioResidualInitialNotOverDeprcKore = value
                Me.OnPropertyChanged("RatioResidualInitialNotOverDeprcKore")
            End If
        End Set
    End Property

    Public Property RatioResidualFibuKore As Double
        Get
            Return _ratioResidualFibuKore
        End Get
        Set(value As Double)
            If _ratioResidualFibuKore <> value Then
                _ratioResidualFibuKore = value
                Me.OnPropertyChanged("RatioResidualFibuKore")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Maps the selected client's tree type to the three columns a node key may match. For example,
    ''' TreeType.Location gives [astr_vat_2], [astr_sta] and [astr_substa]. Any other tree type
    ''' leaves the keys at their previous values, which are Nothing before the first successful
    ''' mapping.
    ''' </summary>
    Private Sub DefineColumnNames()
        Select Case Me.Client.TreeType
            Case TreeType.Group
                ParentKey = "[astr_vat_1]"
                GrpKey = "[astr_gnr]"
                SubGrpKey = "[astr_gnr2]"
            Case TreeType.Location
                ParentKey = "[astr_vat_2]"
                GrpKey = "[astr_sta]"
                SubGrpKey = "[astr_substa]"
            Case TreeType.OrgUnit
                ParentKey = "[astr_vat_3]"
                GrpKey = "[astr_org]"
                SubGrpKey = "[astr_suborg]"
            Case Else
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' For a client node the figures are summed over its direct children; the client's own key is
    ''' never queried. ClearDetails runs first because the loop accumulates with +=, and each +=
    ''' passes through a setter, so listeners see intermediate totals. Example: two children with 3
    ''' and 5 assets give TotalAssets 3, then 8. Ratios are derived once, after all sums.
    ''' </summary>
    Private Sub CalculateClientDetails(rootNode As ITreeNode)
        If rootNode IsNot Nothing Then
            Me.ClearDetails()
            For Each subNode As ITreeNode In rootNode.Nodes
                Me.TotalAssets += Me.GetAssetCount(subNode)
                Me.TotalDeprctAssets += Me.GetAssetCount(subNode, True)
                Me.InitialAnbu += Me.SumInitialAnbu(subNode)
                Me.InitialFibu += Me.SumInitialFibu(subNode)
                Me.InitialKore += Me.SumInitialKore(subNode)
                Me.ResidualAnbu += Me.SumResidualAnbu(subNode)
                Me.ResidualFibu += Me.SumResidualFibu(subNode)
                Me.ResidualKore += Me.SumResidualKore(subNode)
                Me.ResidualNotOverDeprcKore += Me.SumNotOverDeprcKore(subNode)
            Next
            Me.CalculateRatios()
        End If
    End Sub

    ''' <summary>
    ''' For any non-client node, each figure is replaced by one query on the node's own key, so no
    ''' clearing is needed. A Nothing node leaves all figures unchanged.
    ''' </summary>
    Private Sub CalculateDetails(rootNode As ITreeNode)
        If rootNode IsNot Nothing Then
            Me.TotalAssets = Me.GetAssetCount(rootNode)
            Me.TotalDeprctAssets = Me.GetAssetCount(rootNode, True)
            Me.InitialAnbu = Me.SumInitialAnbu(rootNode)
            Me.InitialFibu = Me.SumInitialFibu(rootNode)
            Me.InitialKore = Me.SumInitialKore(rootNode)
            Me.ResidualAnbu = Me.SumResidualAnbu(rootNode)
            Me.ResidualFibu = Me.SumResidualFibu(rootNode)
            Me.ResidualKore = Me.SumResidualKore(rootNode)
            Me.ResidualNotOverDeprcKore = Me.SumNotOverDeprcKore(rootNode)
            Me.CalculateRatios()
        End If
    End Sub

    ''' <summary>
    ''' Each ratio is 0 when either operand is 0, which avoids division by zero. Example:
    ''' ResidualAnbu 250 and InitialAnbu 1000 give 0.25; ResidualFibu 300 and ResidualKore 200 give
    ''' RatioResidualFibuKore 1.5. The ratio for ResidualNotOverDeprcKore divides by the full
    ''' InitialKore.
    ''' </summary>
    Private Sub CalculateRatios()
        Me.RatioResidualInitialAnbu = If(Me.ResidualAnbu <> 0 AndAlso Me.InitialAnbu <> 0, Me.ResidualAnbu / Me.InitialAnbu, 0)
        Me.RatioResidualInitialFibu = If(Me.ResidualFibu <> 0 AndAlso Me.InitialFibu <> 0, Me.ResidualFibu / Me.InitialFibu, 0)
        Me.RatioResidualInitialKore = If(Me.ResidualKore <> 0 AndAlso Me.InitialKore <> 0, Me.ResidualKore / Me.InitialKore, 0)
        Me.RatioResidualInitialNotOverDeprcKore = If(Me.ResidualNotOverDeprcKore <> 0 AndAlso Me.InitialKore <> 0, Me.ResidualNotOverDeprcKore / Me.InitialKore, 0)
        Me.RatioResidualFibuKore = If(Me.ResidualFibu <> 0 AndAlso Me.ResidualKore <> 0, Me.ResidualFibu / Me.ResidualKore, 0)
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a key can sit inside a '...' SQL literal, e.g. ab'c becomes ab''c.
    ''' Empty input is returned as is, and Convert.ToString turns Nothing into an empty string.
    ''' </summary>
    Private Shared Function EscapeSqlValue(value As Object) As String
        Dim text As String = Convert.ToString(value)
        If String.IsNullOrEmpty(text) Then
            Return text
        End If
        Return text.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Counts anl_str rows with astr_tv = 0 where any of the three key columns equals the node key.
    ''' With withoutDeprct set, only rows whose astr_pic is 7 or 9 are counted. A Nothing node
    ''' returns 0 without querying.
    ''' </summary>
    Private Function GetAssetCount(node As ITreeNode, Optional withoutDeprct As Boolean = False) As Integer
        If node Is Nothing Then
            Return 0
        End If

        Dim sql As String
        Dim tmpCount As Object
        Dim assetCount As Integer = 0
        If withoutDeprct Then
            sql = String.Format("SELECT COUNT(*) FROM [anl_str] WHERE [astr_tv] = 0 AND ({0} = '{1}' OR {2} = '{3}' OR {4} = '{5}') AND ([astr_pic] = 7 OR [astr_pic] = 9)",
                                ParentKey, EscapeSqlValue(node.Key), GrpKey, EscapeSqlValue(node.Key), SubGrpKey, EscapeSqlValue(node.Key))
            tmpCount = AnlDataSet.GetInstance.ExecuteScalar(sql)
            ' COUNT(*) always yields a number, so no DBNull check is made; the Object result is
            ' converted implicitly in the addition.
            assetCount += tmpCount
        Else
            sql = String.Format("SELECT COUNT(*) FROM [anl_str] WHERE [astr_tv] = 0 AND ({0} = '{1}' OR {2} = '{3}' OR {4} = '{5}')",
                                ParentKey, EscapeSqlValue(node.Key), GrpKey, EscapeSqlValue(node.Key), SubGrpKey, EscapeSqlValue(node.Key))
            tmpCount = AnlDataSet.GetInstance.ExecuteScalar(sql)
            assetCount += tmpCount
        End If

        Return assetCount
    End Function

    ''' <summary>
    ''' Sums astr_wer1 over the same row set that GetAssetCount counts without its astr_pic filter.
    ''' </summary>
    Private Function SumInitialAnbu(node As ITreeNode) As Double
        If node Is Nothing Then
            Return 0
        End If
        Dim sql As String
        sql = String.Format("SELECT SUM([astr_wer1]) FROM [anl_str] WHERE [astr_tv] = 0 AND ({0} = '{1}' OR {2} = '{3}' OR {4} = '{5}')",
                            ParentKey, EscapeSqlValue(node.Key), GrpKey, EscapeSqlValue(node.Key), SubGrpKey, EscapeSqlValue(node.Key))
        Dim sumAnbu As Object = AnlDataSet.GetInstance.ExecuteScalar(sql)
        ' SUM returns NULL when no row matches, which arrives as DBNull; mapping it to 0 lets a
        ' node without assets show zero instead of failing in CDbl.
        If Not TypeOf sumAnbu Is DBNull Then
            Return CDbl(sumAnbu)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same query shape as SumInitialAnbu, summing astr_wer2.
    ''' </summary>
    Private Function SumInitialFibu(node As ITreeNode) As Double
        If node Is Nothing Then
            Return 0
        End If
        Dim sql As String
        sql = String.Format("SELECT SUM([astr_wer2]) FROM [anl_str] WHERE [astr_tv] = 0 AND ({0} = '{1}' OR {2} = '{3}' OR {4} = '{5}')",
                            ParentKey, EscapeSqlValue(node.Key), GrpKey, EscapeSqlValue(node.Key), SubGrpKey, EscapeSqlValue(node.Key))
        Dim sumFibu As Object = AnlDataSet.GetInstance.ExecuteScalar(sql)
        If Not TypeOf sumFibu Is DBNull Then
            Return CDbl(sumFibu)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same query shape, summing astr_wer3.
    ''' </summary>
    Private Function SumInitialKore(node As ITreeNode) As Double
        If node Is Nothing Then
            Return 0
        End If
        Dim sql As String
        sql = String.Format("SELECT SUM([astr_wer3]) FROM [anl_str] WHERE [astr_tv] = 0 AND ({0} = '{1}' OR {2} = '{3}' OR {4} = '{5}')",
                            ParentKey, EscapeSqlValue(node.Key), GrpKey, EscapeSqlValue(node.Key), SubGrpKey, EscapeSqlValue(node.Key))
        Dim sumKore As Object = AnlDataSet.GetInstance.ExecuteScalar(sql)
        If Not TypeOf sumKore Is DBNull Then
            Return CDbl(sumKore)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same query shape, summing astr_rest1.
    ''' </summary>
    Private Function SumResidualAnbu(node As ITreeNode) As Double
        If node Is Nothing Then
            Return 0
        End If
        Dim sql As String
        sql = String.Format("SELECT SUM([astr_rest1]) FROM [anl_str] WHERE [astr_tv] = 0 AND ({0} = '{1}' OR {2} = '{3}' OR {4} = '{5}')",
                            ParentKey, EscapeSqlValue(node.Key), GrpKey, EscapeSqlValue(node.Key), SubGrpKey, EscapeSqlValue(node.Key))
        Dim sumAnbu As Object = AnlDataSet.GetInstance.ExecuteScalar(sql)
        If Not TypeOf sumAnbu Is DBNull Then
            Return CDbl(sumAnbu)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same query shape, summing astr_rest2.
    ''' </summary>
    Private Function SumResidualFibu(node As ITreeNode) As Double
        If node Is Nothing Then
            Return 0
        End If
        Dim sql As String
        sql = String.Format("SELECT SUM([astr_rest2]) FROM [anl_str] WHERE [astr_tv] = 0 AND ({0} = '{1}' OR {2} = '{3}' OR {4} = '{5}')",
                            ParentKey, EscapeSqlValue(node.Key), GrpKey, EscapeSqlValue(node.Key), SubGrpKey, EscapeSqlValue(node.Key))
        Dim sumFibu As Object = AnlDataSet.GetInstance.ExecuteScalar(sql)
        If Not TypeOf sumFibu Is DBNull Then
            Return CDbl(sumFibu)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Same query shape, summing astr_rest3.
    ''' </summary>
    Private Function SumResidualKore(node As ITreeNode) As Double
        If node Is Nothing Then
            Return 0
        End If
        Dim sql As String
        sql = String.Format("SELECT SUM([astr_rest3]) FROM [anl_str] WHERE [astr_tv] = 0 AND ({0} = '{1}' OR {2} = '{3}' OR {4} = '{5}')",
                            ParentKey, EscapeSqlValue(node.Key), GrpKey, EscapeSqlValue(node.Key), SubGrpKey, EscapeSqlValue(node.Key))
        Dim sumKore As Object = AnlDataSet.GetInstance.ExecuteScalar(sql)
        If Not TypeOf sumKore Is DBNull Then
            Return CDbl(sumKore)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Sums astr_rest3 like SumResidualKore but adds the astr_pic 7 or 9 filter that GetAssetCount
    ''' applies with withoutDeprct, so its result covers only that subset of rows.
    ''' </summary>
    Private Function SumNotOverDeprcKore(node As ITreeNode) As Double
        If node Is Nothing Then
            Return 0
        End If
        Dim sql As String
        sql = String.Format("SELECT SUM([astr_rest3]) FROM [anl_str] WHERE [astr_tv] = 0 AND ({0} = '{1}' OR {2} = '{3}' OR {4} = '{5}') AND ([astr_pic] = 7 OR [astr_pic] = 9)",
                            ParentKey, EscapeSqlValue(node.Key), GrpKey, EscapeSqlValue(node.Key), SubGrpKey, EscapeSqlValue(node.Key))
        Dim sumKore As Object = AnlDataSet.GetInstance.ExecuteScalar(sql)
        If Not TypeOf sumKore Is DBNull Then
            Return CDbl(sumKore)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Resets only the summed figures; the ratios are left alone because CalculateRatios overwrites
    ''' all five afterwards.
    ''' </summary>
    Private Sub ClearDetails()
        Me.TotalAssets = 0
        Me.TotalDeprctAssets = 0
        Me.InitialAnbu = 0
        Me.InitialFibu = 0
        Me.InitialKore = 0
        Me.ResidualAnbu = 0
        Me.ResidualFibu = 0
        Me.ResidualKore = 0
        Me.ResidualNotOverDeprcKore = 0
    End Sub

    ''' <summary>
    ''' On a SelNode change the column names are chosen first, since every query embeds them. The
    ''' figures are then recalculated before the SelNode event itself is raised, so each changed
    ''' figure raises its own event earlier.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        Select Case propertyName
            Case "SelNode"
                Me.DefineColumnNames()

                ' When SelNode is Nothing, the ?. comparison yields Nothing, which If treats as
                ' False; CalculateDetails then returns without changing anything.
                If Me.SelNode?.NodeType = NodeType.Client Then
                    Me.CalculateClientDetails(Me.SelNode)
                Else
                    Me.CalculateDetails(Me.SelNode)
                End If

        End Select
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

End Class
