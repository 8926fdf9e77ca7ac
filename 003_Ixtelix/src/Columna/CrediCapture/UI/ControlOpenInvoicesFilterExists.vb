' A user control that narrows an open-invoice collection by accounting type and reports the result
' through FilterChanged. Assigning OpenInvoices, calling FilterRefresh, or toggling any checkbox
' reruns FilterOpenInvoiceList. With chkAll checked the whole source passes through and the three
' type boxes are disabled. Otherwise an invoice is kept if it has any checked type. Listeners read
' FilteredOpenInvoices when the event fires.
Imports System.ComponentModel
Imports Ixtelix.Columna.Api

Namespace Columna.CrediCapture.UI
Friend Class ControlOpenInvoicesFilterExists

    Public Sub New()
        InitializeComponent()
        ' If this raises CheckedChanged, the filter exits at once, because OpenInvoices is still
        ' Nothing.
        chkAll.Checked = True
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    <Browsable(False), Bindable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property OpenInvoices As OpenInvoices
        Set(value As OpenInvoices)
            _openInvoices = value
            ' Assigning Nothing stores it but skips filtering, so FilteredOpenInvoices keeps its
            ' old value and no event is raised.
            If value Is Nothing Then
                Return
            End If
            chkAll_CheckedChanged(Me, EventArgs.Empty)
        End Set
        Get
            Return _openInvoices
        End Get
    End Property
    Private _openInvoices As OpenInvoices

    <Browsable(False), Bindable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FilteredOpenInvoices As OpenInvoices
        Get
            Return _filteredOpenInvoices
        End Get
        Set(value As OpenInvoices)
            _filteredOpenInvoices = value
        End Set
    End Property
    Private _filteredOpenInvoices As OpenInvoices

    Friend Sub FilterRefresh()
        Call chkAll_CheckedChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Mode 1 passes everything through and mode 2 applies the type checkboxes; the checkboxes are
    ''' enabled only while chkAll is unchecked.
    ''' </summary>
    Private Sub chkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkAll.CheckedChanged
        If chkAll.Checked Then
            chkAssets.Enabled = False
            chkAccounting.Enabled = False
            chkCostAccounting.Enabled = False
            Call FilterOpenInvoiceList(1)
        Else
            chkAssets.Enabled = True
            chkAccounting.Enabled = True
            chkCostAccounting.Enabled = True
            Call FilterOpenInvoiceList(2)
        End If
    End Sub

    Private Sub FilterCheckedChanged(sender As Object, e As EventArgs) Handles chkAssets.CheckedChanged, chkAccounting.CheckedChanged, chkCostAccounting.CheckedChanged
        Call FilterOpenInvoiceList(2)
    End Sub

    Private Sub FilterOpenInvoiceList(listInvoice As Integer)

        If OpenInvoices Is Nothing Then
            Exit Sub
        End If
        ' The source is refreshed before every pass in both modes.
        OpenInvoices.Refresh()

        Select Case listInvoice
            Case 1
                ' The filtered result is the same object as the source, not a copy.
                _filteredOpenInvoices = OpenInvoices
                OnFilterChanged()
            Case 2
                ' Each variable is set only when its box is checked. Because Or does not
                ' short-circuit, all three tests run for every invoice.
                Dim assetAccount As AccountingType = Nothing
                Dim accountAccount As AccountingType = Nothing
                Dim costAccount As AccountingType = Nothing
                If chkAssets.Checked = True Then
                    assetAccount = AccountingType.Anbu
                End If
                If chkAccounting.Checked = True Then
                    accountAccount = AccountingType.Fibu
                End If
                If chkCostAccounting.Checked = True Then
                    costAccount = AccountingType.Kore
                End If


                Dim result As List(Of OpenInvoice) = (From op In OpenInvoices
                                            Where op.ExistsAccountingType(assetAccount) Or
                                            op.ExistsAccountingType(accountAccount) Or
                                            op.ExistsAccountingType(costAccount)
                                            Select op).ToList
                ' The filtered collection is rebuilt on the source's Manager.
                _filteredOpenInvoices = New OpenInvoices(OpenInvoices.Manager, result)
                OnFilterChanged()
        End Select
    End Sub

    Protected Sub OnFilterChanged()
        RaiseEvent FilterChanged(Me, EventArgs.Empty)
    End Sub
    Public Event FilterChanged As EventHandler

End Class
End Namespace
