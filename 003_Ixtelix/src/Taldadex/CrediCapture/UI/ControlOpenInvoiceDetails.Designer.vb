Imports Ixtelix.Columna
Imports System.ComponentModel
Namespace Taldadex.CrediCapture.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ControlOpenInvoiceDetails
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlOpenInvoiceDetails))
        Me.txtAccountNr = New System.Windows.Forms.TextBox()
        Me.OpenInvoiceBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.txtDocId = New System.Windows.Forms.TextBox()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.txtPersonAccountNr = New System.Windows.Forms.TextBox()
        Me.txtCreditorName = New System.Windows.Forms.TextBox()
        Me.txtInvoiceDate = New System.Windows.Forms.TextBox()
        Me.txtPostingDate = New System.Windows.Forms.TextBox()
        Me.txtAmountExclVAT = New System.Windows.Forms.TextBox()
        Me.txtInvoiceAmount = New System.Windows.Forms.TextBox()
        Me.txtOverTakenDate = New System.Windows.Forms.TextBox()
        Me.txtAcceptedAccountingType = New System.Windows.Forms.TextBox()
        Me.txtSource = New System.Windows.Forms.TextBox()
        Me.txtCreationDate = New System.Windows.Forms.TextBox()
        Dim lblAccountNr As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim lblId As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim lblPostingDate As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim lblInvoiceDate As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim lblText As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim lblAmountExclVAT As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim lblSource As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Dim lblDocId As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim lblPersonAccountNr As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim lblCreditorName As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim lblInvoiceAmount As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim lblOverTakenDate As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim lblAcceptedAccountingType As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim lblCreationDate As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        TableLayoutPanel1.SuspendLayout()
        CType(Me.OpenInvoiceBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblAccountNr
        '
        resources.ApplyResources(lblAccountNr, "lblAccountNr")
        lblAccountNr.Name = "lblAccountNr"
        '
        'lblId
        '
        resources.ApplyResources(lblId, "lblId")
        lblId.Name = "lblId"
        '
        'lblPostingDate
        '
        resources.ApplyResources(lblPostingDate, "lblPostingDate")
        lblPostingDate.Name = "lblPostingDate"
        '
        'lblInvoiceDate
        '
        resources.ApplyResources(lblInvoiceDate, "lblInvoiceDate")
        lblInvoiceDate.Name = "lblInvoiceDate"
        '
        'lblText
        '
        resources.ApplyResources(lblText, "lblText")
        lblText.Name = "lblText"
        '
        'lblAmountExclVAT
        '
        resources.ApplyResources(lblAmountExclVAT, "lblAmountExclVAT")
        lblAmountExclVAT.Name = "lblAmountExclVAT"
        '
        'lblSource
        '
        resources.ApplyResources(lblSource, "lblSource")
        lblSource.Name = "lblSource"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(TableLayoutPanel1, "TableLayoutPanel1")
        TableLayoutPanel1.Controls.Add(lblAccountNr, 0, 0)
        TableLayoutPanel1.Controls.Add(Me.txtAccountNr, 1, 0)
        TableLayoutPanel1.Controls.Add(lblDocId, 0, 1)
        TableLayoutPanel1.Controls.Add(Me.txtDocId, 1, 1)
        TableLayoutPanel1.Controls.Add(lblId, 0, 2)
        TableLayoutPanel1.Controls.Add(Me.txtId, 1, 2)
        TableLayoutPanel1.Controls.Add(lblText, 0, 3)
        TableLayoutPanel1.Controls.Add(Me.txtText, 1, 3)
        TableLayoutPanel1.Controls.Add(lblPersonAccountNr, 0, 4)
        TableLayoutPanel1.Controls.Add(Me.txtPersonAccountNr, 1, 4)
        TableLayoutPanel1.Controls.Add(lblCreditorName, 0, 5)
        TableLayoutPanel1.Controls.Add(Me.txtCreditorName, 1, 5)
        TableLayoutPanel1.Controls.Add(lblInvoiceDate, 0, 6)
        TableLayoutPanel1.Controls.Add(Me.txtInvoiceDate, 1, 6)
        TableLayoutPanel1.Controls.Add(lblPostingDate, 0, 7)
        TableLayoutPanel1.Controls.Add(Me.txtPostingDate, 1, 7)
        TableLayoutPanel1.Controls.Add(lblAmountExclVAT, 0, 8)
        TableLayoutPanel1.Controls.Add(Me.txtAmountExclVAT, 1, 8)
        TableLayoutPanel1.Controls.Add(lblInvoiceAmount, 0, 9)
        TableLayoutPanel1.Controls.Add(Me.txtInvoiceAmount, 1, 9)
        TableLayoutPanel1.Controls.Add(lblOverTakenDate, 0, 10)
        TableLayoutPanel1.Controls.Add(Me.txtOverTakenDate, 1, 10)
        TableLayoutPanel1.Controls.Add(lblAcceptedAccountingType, 0, 11)
        TableLayoutPanel1.Controls.Add(Me.txtAcceptedAccountingType, 1, 11)
        TableLayoutPanel1.Controls.Add(lblSource, 0, 12)
        TableLayoutPanel1.Controls.Add(Me.txtSource, 1, 12)
        TableLayoutPanel1.Controls.Add(lblCreationDate, 0, 13)
        TableLayoutPanel1.Controls.Add(Me.txtCreationDate, 1, 13)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'txtAccountNr
        '
        resources.ApplyResources(Me.txtAccountNr, "txtAccountNr")
        Me.txtAccountNr.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OpenInvoiceBindingSource, "AccountNr", True))
        Me.txtAccountNr.Name = "txtAccountNr"
        Me.txtAccountNr.ReadOnly = True
        '
        'OpenInvoiceBindingSource
        '
        Me.OpenInvoiceBindingSource.DataSource = GetType(Api.OpenInvoice)
        '
        'lblDocId
        '
        resources.ApplyResources(lblDocId, "lblDocId")
        lblDocId.Name = "lblDocId"
        '
        'txtDocId
        '
        resources.ApplyResources(Me.txtDocId, "txtDocId")
        Me.txtDocId.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OpenInvoiceBindingSource, "DocId", True))
        Me.txtDocId.Name = "txtDocId"
        Me.txtDocId.ReadOnly = True
        '
        'txtId
        '
        resources.ApplyResources(Me.txtId, "txtId")
        Me.txtId.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OpenInvoiceBindingSource, "Id", True))
        Me.txtId.Name = "txtId"
        Me.txtId.ReadOnly = True
        '
        'txtText
        '
        resources.ApplyResources(Me.txtText, "txtText")
        Me.txtText.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OpenInvoiceBindingSource, "Text", True))
        Me.txtText.Name = "txtText"
        Me.txtText.ReadOnly = True
        '
        'lblPersonAccountNr
        '
        resources.ApplyResources(lblPersonAccountNr, "lblPersonAccountNr")
        lblPersonAccountNr.Name = "lblPersonAccountNr"
        '
        'txtPersonAccountNr
        '
        resources.ApplyResources(Me.txtPersonAccountNr, "txtPersonAccountNr")
        Me.txtPersonAccountNr.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OpenInvoiceBindingSource, "PersonAccountNr", True))
        Me.txtPersonAccountNr.Name = "txtPersonAccountNr"
        Me.txtPersonAccountNr.ReadOnly = True
        '
        'lblCreditorName
        '
        resources.ApplyResources(lblCreditorName, "lblCreditorName")
        lblCreditorName.Name = "lblCreditorName"
        '
        'txtCreditorName
        '
        resources.ApplyResources(Me.txtCreditorName, "txtCreditorName")
        Me.txtCreditorName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OpenInvoiceBindingSource, "CreditorName", True))
        Me.txtCreditorName.Name = "txtCreditorName"
        Me.txtCreditorName.ReadOnly = True
        '
        'txtInvoiceDate
        '
        resources.ApplyResources(Me.txtInvoiceDate, "txtInvoiceDate")
        Me.txtInvoiceDate.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OpenInvoiceBindingSource, "InvoiceDate", True))
        Me.txtInvoiceDate.Name = "txtInvoiceDate"
        Me.txtInvoiceDate.ReadOnly = True
        '
        'txtPostingDate
        '
        resources.ApplyResources(Me.txtPostingDate, "txtPostingDate")
        Me.txtPostingDate.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OpenInvoiceBindingSource, "PostingDate", True))
        Me.txtPostingDate.Name = "txtPostingDate"
        Me.txtPostingDate.ReadOnly = True
        '
        'txtAmountExclVAT
        '
        resources.ApplyResources(Me.txtAmountExclVAT, "txtAmountExclVAT")
        Me.txtAmountExclVAT.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OpenInvoiceBindingSource, "AmountExclVAT", True))
        Me.txtAmountExclVAT.Name = "txtAmountExclVAT"
        Me.txtAmountExclVAT.ReadOnly = True
        '
        'lblInvoiceAmount
        '
        resources.ApplyResources(lblInvoiceAmount, "lblInvoiceAmount")
        lblInvoiceAmount.Name = "lblInvoiceAmount"
        '
        'txtInvoiceAmount
        '
        resources.ApplyResources(Me.txtInvoiceAmount, "txtInvoiceAmount")
        Me.txtInvoiceAmount.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OpenInvoiceBindingSource, "InvoiceAmount", True))
        Me.txtInvoiceAmount.Name = "txtInvoiceAmount"
        Me.txtInvoiceAmount.ReadOnly = True
        '
        'lblOverTakenDate
        '
        resources.ApplyResources(lblOverTakenDate, "lblOverTakenDate")
        lblOverTakenDate.Name = "lblOverTakenDate"
        '
        'txtOverTakenDate
        '
        resources.ApplyResources(Me.txtOverTakenDate, "txtOverTakenDate")
        Me.txtOverTakenDate.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OpenInvoiceBindingSource, "OverTakenDate", True))
        Me.txtOverTakenDate.Name = "txtOverTakenDate"
        Me.txtOverTakenDate.ReadOnly = True
        '
        'lblAcceptedAccountingType
        '
        resources.ApplyResources(lblAcceptedAccountingType, "lblAcceptedAccountingType")
        lblAcceptedAccountingType.Name = "lblAcceptedAccountingType"
        '
        'txtAcceptedAccountingType
        '
        resources.ApplyResources(Me.txtAcceptedAccountingType, "txtAcceptedAccountingType")
        Me.txtAcceptedAccountingType.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OpenInvoiceBindingSource, "AcceptedAccountingType", True))
        Me.txtAcceptedAccountingType.Name = "txtAcceptedAccountingType"
        Me.txtAcceptedAccountingType.ReadOnly = True
        '
        'txtSource
        '
        resources.ApplyResources(Me.txtSource, "txtSource")
        Me.txtSource.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OpenInvoiceBindingSource, "Source", True))
        Me.txtSource.Name = "txtSource"
        Me.txtSource.ReadOnly = True
        '
        'lblCreationDate
        '
        resources.ApplyResources(lblCreationDate, "lblCreationDate")
        lblCreationDate.Name = "lblCreationDate"
        '
        'txtCreationDate
        '
        resources.ApplyResources(Me.txtCreationDate, "txtCreationDate")
        Me.txtCreationDate.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OpenInvoiceBindingSource, "CreationDate", True))
        Me.txtCreationDate.Name = "txtCreationDate"
        Me.txtCreationDate.ReadOnly = True
        '
        'ControlOpenInvoiceDetails
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(TableLayoutPanel1)
        Me.Name = "ControlOpenInvoiceDetails"
        TableLayoutPanel1.ResumeLayout(False)
        TableLayoutPanel1.PerformLayout()
        CType(Me.OpenInvoiceBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents txtId As TextBox
    Private WithEvents txtText As TextBox
    Private WithEvents txtInvoiceDate As TextBox
    Private WithEvents txtPostingDate As TextBox
    Private WithEvents txtAmountExclVAT As TextBox
    Private WithEvents txtSource As TextBox
    Private WithEvents txtCreditorName As TextBox
    Private WithEvents OpenInvoiceBindingSource As BindingSource
    Private WithEvents txtAccountNr As TextBox
    Private WithEvents txtDocId As TextBox
    Private WithEvents txtPersonAccountNr As TextBox
    Private WithEvents txtOverTakenDate As TextBox
    Private WithEvents txtInvoiceAmount As TextBox
    Private WithEvents txtAcceptedAccountingType As TextBox
    Private WithEvents txtCreationDate As TextBox
End Class
End Namespace
