Imports System.ComponentModel
Imports Ixtelix.Columna.Api

Namespace Columna.CrediCapture.UI
''' <summary>
''' The filter of the wizard view: the invoices of one CrediCapture account or of all, and the
''' hidden ones (Show False) only while "all" is checked.
''' </summary>
Friend Class ControlOpenInvoicesFilterNew
    Inherits UserControl

    ''' <summary>
    ''' Entry 0 stands for all accounts and entry n for the account at position n-1 of
    ''' _crediCaptureAccounts; FilterRefresh depends on that order.
    ''' </summary>
    Private WithEvents cboAccount As New ComboBox With {.Name = "cboAccount", .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 250}
    Private WithEvents chkAll As New CheckBox With {.Name = "chkShowAll", .Text = "Alle anzeigen", .AutoSize = True, .Anchor = AnchorStyles.Left}
    Private _openInvoices As OpenInvoices
    Private _crediCaptureAccounts As CrediCaptureAccounts

    Public Sub New()
        Dim panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False}
        panel.Controls.AddRange({New Label With {.Text = "Konto:", .AutoSize = True, .Anchor = AnchorStyles.Left}, cboAccount, chkAll})
        Controls.Add(panel)
        Height = cboAccount.Height + 8
    End Sub

    <Browsable(False), Bindable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property OpenInvoices As OpenInvoices
        Get
            Return _openInvoices
        End Get
        Set(value As OpenInvoices)
            _openInvoices = value
            ' Each new list is filtered at once with the current account and checkbox.
            FilterRefresh()
        End Set
    End Property

    ''' <summary>The accounts offered for the filter; the first entry stands for all of them.</summary>
    <Browsable(False), Bindable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property CrediCaptureAccounts As CrediCaptureAccounts
        Get
            Return _crediCaptureAccounts
        End Get
        Set(value As CrediCaptureAccounts)
            _crediCaptureAccounts = value
            ' Clearing and selecting entry 0 puts the filter back on all accounts; the selection
            ' change runs FilterRefresh, which does nothing until invoices are set.
            cboAccount.Items.Clear()
            cboAccount.Items.Add("<Alle>")
            If value IsNot Nothing Then cboAccount.Items.AddRange(value.Select(Function(a) a.Id & " " & a.Name).ToArray())
            cboAccount.SelectedIndex = 0
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until FilterRefresh has run with invoices set; each refresh replaces it with a
    ''' new list rather than changing the old one.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property FilteredOpenInvoices As OpenInvoices

    ''' <summary>True while the hidden invoices are listed too.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property FilterAllActiv As Boolean
        Get
            Return chkAll.Checked
        End Get
    End Property

    Friend Sub FilterRefresh()
        If _openInvoices Is Nothing Then Return
        ' With SelectedIndex 2, ElementAt(1) gives the second account's Id; with index 0 (or -1
        ' after clearing) account stays Nothing and no account is filtered.
        Dim account As String = If(cboAccount.SelectedIndex > 0, _crediCaptureAccounts.ElementAt(cboAccount.SelectedIndex - 1).Id, Nothing)
        ' The new list keeps the source's Manager; an invoice passes when it is shown (or "all" is
        ' checked) and its AccountNr equals the chosen Id.
        _FilteredOpenInvoices = New OpenInvoices(_openInvoices.Manager, (From op In _openInvoices
                                                                         Where (chkAll.Checked OrElse op.Show) AndAlso (account Is Nothing OrElse op.AccountNr = account)).ToList())
        ' Raised only after the new list is stored, so handlers read the current result.
        RaiseEvent FilterChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub cboAccount_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAccount.SelectedIndexChanged
        FilterRefresh()
    End Sub

    Private Sub chkAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkAll.CheckedChanged
        FilterRefresh()
        ' Raised after the refresh, so its handlers see both the new list and the new checkbox
        ' state.
        RaiseEvent FilterAllActiveChanged(Me, EventArgs.Empty)
    End Sub

    Public Event FilterChanged As EventHandler
    Public Event FilterAllActiveChanged As EventHandler

End Class
End Namespace
