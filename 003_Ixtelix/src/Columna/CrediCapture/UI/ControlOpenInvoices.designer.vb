Namespace Columna.CrediCapture.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlOpenInvoices
    Inherits System.Windows.Forms.UserControl

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlOpenInvoices))
        Dim dgvTxtInvoiceDateCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dgvTxtPostingDateCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dgvTxtAmountExclVATCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dgvTxtInvoiceAmountCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dgvChkOverTakenCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dgvChkShowCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dgvTxtOverTakenDateCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dgvTxtCreationDateCellStyle As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ControlOpenInvoicesFilterExists1 = New Ixtelix.Columna.CrediCapture.UI.ControlOpenInvoicesFilterExists()
        Me.dgvData = New System.Windows.Forms.DataGridView()
        Me.dgvTxtAccountNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtDocId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtPersonAccountNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtCreditorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtInvoiceDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtPostingDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtAmountExclVAT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtInvoiceAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvChkOverTaken = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.dgvChkShow = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.dgvTxtOverTakenDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtAcceptedAccountingType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtSource = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtCreationDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtAssetId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OpenInvoicesBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblLastAcceptedDate = New System.Windows.Forms.Label()
        Me.ControlOpenInvoicesFilterNew1 = New Ixtelix.Columna.CrediCapture.UI.ControlOpenInvoicesFilterNew()
        Me.lblRecordCount = New System.Windows.Forms.Label()
        Dim TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
        Dim lblLastAcceptedDateTit As System.Windows.Forms.Label
        Dim TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
        Dim lblRecordCountTit As System.Windows.Forms.Label
        TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        lblLastAcceptedDateTit = New System.Windows.Forms.Label()
        TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        lblRecordCountTit = New System.Windows.Forms.Label()
        TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OpenInvoicesBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(TableLayoutPanel1, "TableLayoutPanel1")
        TableLayoutPanel1.Controls.Add(Me.ControlOpenInvoicesFilterExists1, 0, 1)
        TableLayoutPanel1.Controls.Add(Me.dgvData, 0, 2)
        TableLayoutPanel1.Controls.Add(lblLastAcceptedDateTit, 1, 3)
        TableLayoutPanel1.Controls.Add(Me.lblLastAcceptedDate, 2, 3)
        TableLayoutPanel1.Controls.Add(Me.ControlOpenInvoicesFilterNew1, 0, 0)
        TableLayoutPanel1.Controls.Add(TableLayoutPanel2, 1, 1)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'ControlOpenInvoicesFilterExists1
        '
        resources.ApplyResources(Me.ControlOpenInvoicesFilterExists1, "ControlOpenInvoicesFilterExists1")
        Me.ControlOpenInvoicesFilterExists1.Name = "ControlOpenInvoicesFilterExists1"
        '
        'dgvData
        '
        Me.dgvData.AllowUserToAddRows = False
        Me.dgvData.AllowUserToDeleteRows = False
        Me.dgvData.AllowUserToResizeRows = False
        Me.dgvData.AutoGenerateColumns = False
        Me.dgvData.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvData.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.dgvData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvTxtAccountNr, Me.dgvTxtDocId, Me.dgvTxtId, Me.dgvTxtText, Me.dgvTxtPersonAccountNr, Me.dgvTxtCreditorName, Me.dgvTxtInvoiceDate, Me.dgvTxtPostingDate, Me.dgvTxtAmountExclVAT, Me.dgvTxtInvoiceAmount, Me.dgvChkOverTaken, Me.dgvChkShow, Me.dgvTxtOverTakenDate, Me.dgvTxtAcceptedAccountingType, Me.dgvTxtSource, Me.dgvTxtCreationDate, Me.dgvTxtAssetId})
        TableLayoutPanel1.SetColumnSpan(Me.dgvData, 3)
        Me.dgvData.DataSource = Me.OpenInvoicesBindingSource
        resources.ApplyResources(Me.dgvData, "dgvData")
        Me.dgvData.Name = "dgvData"
        Me.dgvData.ReadOnly = True
        Me.dgvData.RowHeadersVisible = False
        Me.dgvData.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvData.RowTemplate.DefaultCellStyle.NullValue = Nothing
        Me.dgvData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'dgvTxtAccountNr
        '
        Me.dgvTxtAccountNr.DataPropertyName = "AccountNr"
        resources.ApplyResources(Me.dgvTxtAccountNr, "dgvTxtAccountNr")
        Me.dgvTxtAccountNr.Name = "dgvTxtAccountNr"
        Me.dgvTxtAccountNr.ReadOnly = True
        '
        'dgvTxtDocId
        '
        Me.dgvTxtDocId.DataPropertyName = "DocId"
        resources.ApplyResources(Me.dgvTxtDocId, "dgvTxtDocId")
        Me.dgvTxtDocId.Name = "dgvTxtDocId"
        Me.dgvTxtDocId.ReadOnly = True
        '
        'dgvTxtId
        '
        Me.dgvTxtId.DataPropertyName = "Id"
        resources.ApplyResources(Me.dgvTxtId, "dgvTxtId")
        Me.dgvTxtId.Name = "dgvTxtId"
        Me.dgvTxtId.ReadOnly = True
        '
        'dgvTxtText
        '
        Me.dgvTxtText.DataPropertyName = "Text"
        resources.ApplyResources(Me.dgvTxtText, "dgvTxtText")
        Me.dgvTxtText.Name = "dgvTxtText"
        Me.dgvTxtText.ReadOnly = True
        '
        'dgvTxtPersonAccountNr
        '
        Me.dgvTxtPersonAccountNr.DataPropertyName = "PersonAccountNr"
        resources.ApplyResources(Me.dgvTxtPersonAccountNr, "dgvTxtPersonAccountNr")
        Me.dgvTxtPersonAccountNr.Name = "dgvTxtPersonAccountNr"
        Me.dgvTxtPersonAccountNr.ReadOnly = True
        '
        'dgvTxtCreditorName
        '
        Me.dgvTxtCreditorName.DataPropertyName = "CreditorName"
        resources.ApplyResources(Me.dgvTxtCreditorName, "dgvTxtCreditorName")
        Me.dgvTxtCreditorName.Name = "dgvTxtCreditorName"
        Me.dgvTxtCreditorName.ReadOnly = True
        '
        'dgvTxtInvoiceDate
        '
        Me.dgvTxtInvoiceDate.DataPropertyName = "InvoiceDate"
        dgvTxtInvoiceDateCellStyle.Format = "d"
        dgvTxtInvoiceDateCellStyle.NullValue = Nothing
        Me.dgvTxtInvoiceDate.DefaultCellStyle = dgvTxtInvoiceDateCellStyle
        resources.ApplyResources(Me.dgvTxtInvoiceDate, "dgvTxtInvoiceDate")
        Me.dgvTxtInvoiceDate.Name = "dgvTxtInvoiceDate"
        Me.dgvTxtInvoiceDate.ReadOnly = True
        '
        'dgvTxtPostingDate
        '
        Me.dgvTxtPostingDate.DataPropertyName = "PostingDate"
        dgvTxtPostingDateCellStyle.Format = "d"
        dgvTxtPostingDateCellStyle.NullValue = Nothing
        Me.dgvTxtPostingDate.DefaultCellStyle = dgvTxtPostingDateCellStyle
        resources.ApplyResources(Me.dgvTxtPostingDate, "dgvTxtPostingDate")
        Me.dgvTxtPostingDate.Name = "dgvTxtPostingDate"
        Me.dgvTxtPostingDate.ReadOnly = True
        '
        'dgvTxtAmountExclVAT
        '
        Me.dgvTxtAmountExclVAT.DataPropertyName = "AmountExclVAT"
        dgvTxtAmountExclVATCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        dgvTxtAmountExclVATCellStyle.Format = "N2"
        dgvTxtAmountExclVATCellStyle.NullValue = Nothing
        Me.dgvTxtAmountExclVAT.DefaultCellStyle = dgvTxtAmountExclVATCellStyle
        resources.ApplyResources(Me.dgvTxtAmountExclVAT, "dgvTxtAmountExclVAT")
        Me.dgvTxtAmountExclVAT.Name = "dgvTxtAmountExclVAT"
        Me.dgvTxtAmountExclVAT.ReadOnly = True
        '
        'dgvTxtInvoiceAmount
        '
        Me.dgvTxtInvoiceAmount.DataPropertyName = "InvoiceAmount"
        dgvTxtInvoiceAmountCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        dgvTxtInvoiceAmountCellStyle.Format = "N2"
        dgvTxtInvoiceAmountCellStyle.NullValue = Nothing
        Me.dgvTxtInvoiceAmount.DefaultCellStyle = dgvTxtInvoiceAmountCellStyle
        resources.ApplyResources(Me.dgvTxtInvoiceAmount, "dgvTxtInvoiceAmount")
        Me.dgvTxtInvoiceAmount.Name = "dgvTxtInvoiceAmount"
        Me.dgvTxtInvoiceAmount.ReadOnly = True
        '
        'dgvChkOverTaken
        '
        Me.dgvChkOverTaken.DataPropertyName = "OverTaken"
        dgvChkOverTakenCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        dgvChkOverTakenCellStyle.NullValue = False
        Me.dgvChkOverTaken.DefaultCellStyle = dgvChkOverTakenCellStyle
        resources.ApplyResources(Me.dgvChkOverTaken, "dgvChkOverTaken")
        Me.dgvChkOverTaken.Name = "dgvChkOverTaken"
        Me.dgvChkOverTaken.ReadOnly = True
        '
        'dgvChkShow
        '
        Me.dgvChkShow.DataPropertyName = "Show"
        dgvChkShowCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        dgvChkShowCellStyle.NullValue = False
        Me.dgvChkShow.DefaultCellStyle = dgvChkShowCellStyle
        resources.ApplyResources(Me.dgvChkShow, "dgvChkShow")
        Me.dgvChkShow.Name = "dgvChkShow"
        Me.dgvChkShow.ReadOnly = True
        '
        'dgvTxtOverTakenDate
        '
        Me.dgvTxtOverTakenDate.DataPropertyName = "OverTakenDate"
        dgvTxtOverTakenDateCellStyle.Format = "d"
        Me.dgvTxtOverTakenDate.DefaultCellStyle = dgvTxtOverTakenDateCellStyle
        resources.ApplyResources(Me.dgvTxtOverTakenDate, "dgvTxtOverTakenDate")
        Me.dgvTxtOverTakenDate.Name = "dgvTxtOverTakenDate"
        Me.dgvTxtOverTakenDate.ReadOnly = True
        '
        'dgvTxtAcceptedAccountingType
        '
        Me.dgvTxtAcceptedAccountingType.DataPropertyName = "AcceptedAccountingType"
        resources.ApplyResources(Me.dgvTxtAcceptedAccountingType, "dgvTxtAcceptedAccountingType")
        Me.dgvTxtAcceptedAccountingType.Name = "dgvTxtAcceptedAccountingType"
        Me.dgvTxtAcceptedAccountingType.ReadOnly = True
        '
        'dgvTxtSource
        '
        Me.dgvTxtSource.DataPropertyName = "Source"
        resources.ApplyResources(Me.dgvTxtSource, "dgvTxtSource")
        Me.dgvTxtSource.Name = "dgvTxtSource"
        Me.dgvTxtSource.ReadOnly = True
        '
        'dgvTxtCreationDate
        '
        Me.dgvTxtCreationDate.DataPropertyName = "CreationDate"
        dgvTxtCreationDateCellStyle.Format = "d"
        Me.dgvTxtCreationDate.DefaultCellStyle = dgvTxtCreationDateCellStyle
        resources.ApplyResources(Me.dgvTxtCreationDate, "dgvTxtCreationDate")
        Me.dgvTxtCreationDate.Name = "dgvTxtCreationDate"
        Me.dgvTxtCreationDate.ReadOnly = True
        '
        'dgvTxtAssetId
        '
        Me.dgvTxtAssetId.DataPropertyName = "AssetId"
        resources.ApplyResources(Me.dgvTxtAssetId, "dgvTxtAssetId")
        Me.dgvTxtAssetId.Name = "dgvTxtAssetId"
        Me.dgvTxtAssetId.ReadOnly = True
        '
        'OpenInvoicesBindingSource
        '
        Me.OpenInvoicesBindingSource.DataSource = GetType(Ixtelix.Columna.Api.OpenInvoices)
        '
        'lblLastAcceptedDateTit
        '
        resources.ApplyResources(lblLastAcceptedDateTit, "lblLastAcceptedDateTit")
        lblLastAcceptedDateTit.Name = "lblLastAcceptedDateTit"
        '
        'lblLastAcceptedDate
        '
        resources.ApplyResources(Me.lblLastAcceptedDate, "lblLastAcceptedDate")
        Me.lblLastAcceptedDate.Name = "lblLastAcceptedDate"
        '
        'ControlOpenInvoicesFilterNew1
        '
        Me.ControlOpenInvoicesFilterNew1.BackColor = System.Drawing.SystemColors.Control
        TableLayoutPanel1.SetColumnSpan(Me.ControlOpenInvoicesFilterNew1, 3)
        resources.ApplyResources(Me.ControlOpenInvoicesFilterNew1, "ControlOpenInvoicesFilterNew1")
        Me.ControlOpenInvoicesFilterNew1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ControlOpenInvoicesFilterNew1.Name = "ControlOpenInvoicesFilterNew1"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(TableLayoutPanel2, "TableLayoutPanel2")
        TableLayoutPanel1.SetColumnSpan(TableLayoutPanel2, 2)
        TableLayoutPanel2.Controls.Add(lblRecordCountTit, 1, 0)
        TableLayoutPanel2.Controls.Add(Me.lblRecordCount, 2, 0)
        TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'lblRecordCountTit
        '
        resources.ApplyResources(lblRecordCountTit, "lblRecordCountTit")
        lblRecordCountTit.Name = "lblRecordCountTit"
        '
        'lblRecordCount
        '
        resources.ApplyResources(Me.lblRecordCount, "lblRecordCount")
        Me.lblRecordCount.Name = "lblRecordCount"
        '
        'ControlOpenInvoices
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(TableLayoutPanel1)
        Me.Name = "ControlOpenInvoices"
        TableLayoutPanel1.ResumeLayout(False)
        TableLayoutPanel1.PerformLayout()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OpenInvoicesBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        TableLayoutPanel2.ResumeLayout(False)
        TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents lblRecordCount As System.Windows.Forms.Label
    Private WithEvents lblLastAcceptedDate As System.Windows.Forms.Label
    Private WithEvents ControlOpenInvoicesFilterNew1 As ControlOpenInvoicesFilterNew
    Private WithEvents ControlOpenInvoicesFilterExists1 As ControlOpenInvoicesFilterExists
    Private WithEvents OpenInvoicesBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents dgvData As System.Windows.Forms.DataGridView
    Private WithEvents dgvTxtAccountNr As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtDocId As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtId As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtText As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtPersonAccountNr As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtCreditorName As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtInvoiceDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtPostingDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtAmountExclVAT As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtInvoiceAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvChkOverTaken As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents dgvChkShow As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents dgvTxtOverTakenDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtAcceptedAccountingType As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtSource As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtCreationDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtAssetId As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
