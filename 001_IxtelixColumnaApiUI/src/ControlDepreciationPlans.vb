Imports System.ComponentModel

''' <summary>
''' A list of depreciation and notification plans (e.g. those of one asset) for editing. Type is the
''' ledger letter as Booking.ConvertEventType gives it (C Anbu, F Fibu, B Bebu, M notifications):
''' only the plans of that ledger are shown; with no Type, all of them.
''' </summary>
Public Class ControlDepreciationPlans
    Implements ISupportInitialize

    Private _dataSource As Object
    Private _type As String

    Public Property DataSource As Object
        Get
            Return _dataSource
        End Get
        Set(value As Object)
            _dataSource = value
            ShowPlans()
        End Set
    End Property

    Public Property Type As String
        Get
            Return _type
        End Get
        Set(value As String)
            _type = value
            ShowPlans()
        End Set
    End Property

    Private Sub ShowPlans()
        Dim plans = TryCast(_dataSource, IEnumerable(Of DepreciationPlan))
        If plans Is Nothing OrElse String.IsNullOrEmpty(_type) Then
            DepreciationPlansBindingSource.DataSource = _dataSource
        Else
            DepreciationPlansBindingSource.DataSource = plans.Where(Function(p) Booking.ConvertEventType(p.Type) = _type).ToList()
        End If
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        CType(DepreciationPlansBindingSource, ISupportInitialize).BeginInit()
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
        CType(DepreciationPlansBindingSource, ISupportInitialize).EndInit()
    End Sub

End Class
