<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlGroupDetails
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblNameCaption = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblParentCaption = New System.Windows.Forms.Label()
        Me.lblParent = New System.Windows.Forms.Label()
        Me.lblSubGroupsCaption = New System.Windows.Forms.Label()
        Me.lblSubGroups = New System.Windows.Forms.Label()
        Me.lblAssetsCaption = New System.Windows.Forms.Label()
        Me.lblTotalCaption = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblFieldsCaption = New System.Windows.Forms.Label()
        Me.dgvAssets = New System.Windows.Forms.DataGridView()
        Me.colInventoryNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPurchaseDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPurchasePrice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lstFields = New System.Windows.Forms.ListBox()
        CType(Me.dgvAssets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblNameCaption
        '
        Me.lblNameCaption.AutoSize = True
        Me.lblNameCaption.Location = New System.Drawing.Point(3, 6)
        Me.lblNameCaption.Name = "lblNameCaption"
        Me.lblNameCaption.Text = "Gruppe:"
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Bold)
        Me.lblName.Location = New System.Drawing.Point(140, 6)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(340, 13)
        Me.lblName.Text = ""
        '
        'lblParentCaption
        '
        Me.lblParentCaption.AutoSize = True
        Me.lblParentCaption.Location = New System.Drawing.Point(3, 28)
        Me.lblParentCaption.Name = "lblParentCaption"
        Me.lblParentCaption.Text = "Übergeordnete Gruppe:"
        '
        'lblParent
        '
        Me.lblParent.Location = New System.Drawing.Point(140, 28)
        Me.lblParent.Name = "lblParent"
        Me.lblParent.Size = New System.Drawing.Size(340, 13)
        Me.lblParent.Text = ""
        '
        'lblSubGroupsCaption
        '
        Me.lblSubGroupsCaption.AutoSize = True
        Me.lblSubGroupsCaption.Location = New System.Drawing.Point(3, 50)
        Me.lblSubGroupsCaption.Name = "lblSubGroupsCaption"
        Me.lblSubGroupsCaption.Text = "Untergruppen:"
        '
        'lblSubGroups
        '
        Me.lblSubGroups.Location = New System.Drawing.Point(140, 50)
        Me.lblSubGroups.Name = "lblSubGroups"
        Me.lblSubGroups.Size = New System.Drawing.Size(340, 13)
        Me.lblSubGroups.Text = ""
        '
        'lblAssetsCaption
        '
        Me.lblAssetsCaption.AutoSize = True
        Me.lblAssetsCaption.Location = New System.Drawing.Point(3, 76)
        Me.lblAssetsCaption.Name = "lblAssetsCaption"
        Me.lblAssetsCaption.Text = "Anlagen:"
        '
        'lblTotalCaption
        '
        Me.lblTotalCaption.AutoSize = True
        Me.lblTotalCaption.Location = New System.Drawing.Point(3, 400)
        Me.lblTotalCaption.Name = "lblTotalCaption"
        Me.lblTotalCaption.Text = "Total Kaufpreis:"
        '
        'lblTotal
        '
        Me.lblTotal.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Bold)
        Me.lblTotal.Location = New System.Drawing.Point(140, 400)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(340, 13)
        Me.lblTotal.Text = ""
        '
        'lblFieldsCaption
        '
        Me.lblFieldsCaption.AutoSize = True
        Me.lblFieldsCaption.Location = New System.Drawing.Point(3, 428)
        Me.lblFieldsCaption.Name = "lblFieldsCaption"
        Me.lblFieldsCaption.Text = "Inventarfelder:"
        '
        'dgvAssets
        '
        Me.dgvAssets.AllowUserToAddRows = False
        Me.dgvAssets.AllowUserToDeleteRows = False
        Me.dgvAssets.AutoGenerateColumns = False
        Me.dgvAssets.BackgroundColor = System.Drawing.Color.White
        Me.dgvAssets.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colInventoryNumber, Me.colName, Me.colPurchaseDate, Me.colPurchasePrice})
        Me.dgvAssets.Location = New System.Drawing.Point(6, 94)
        Me.dgvAssets.Name = "dgvAssets"
        Me.dgvAssets.ReadOnly = True
        Me.dgvAssets.RowHeadersVisible = False
        Me.dgvAssets.Size = New System.Drawing.Size(478, 298)
        Me.dgvAssets.TabIndex = 0
        '
        'colInventoryNumber
        '
        Me.colInventoryNumber.DataPropertyName = "InventoryNumber"
        Me.colInventoryNumber.HeaderText = "Inventar-Nr."
        Me.colInventoryNumber.Name = "colInventoryNumber"
        Me.colInventoryNumber.Width = 90
        '
        'colName
        '
        Me.colName.DataPropertyName = "Name"
        Me.colName.HeaderText = "Bezeichnung"
        Me.colName.Name = "colName"
        Me.colName.Width = 180
        '
        'colPurchaseDate
        '
        Me.colPurchaseDate.DataPropertyName = "PurchaseDate"
        Me.colPurchaseDate.HeaderText = "Kaufdatum"
        Me.colPurchaseDate.Name = "colPurchaseDate"
        Me.colPurchaseDate.Width = 80
        Me.colPurchaseDate.DefaultCellStyle.Format = "d"
        '
        'colPurchasePrice
        '
        Me.colPurchasePrice.DataPropertyName = "PurchasePrice"
        Me.colPurchasePrice.HeaderText = "Kaufpreis"
        Me.colPurchasePrice.Name = "colPurchasePrice"
        Me.colPurchasePrice.Width = 90
        Me.colPurchasePrice.DefaultCellStyle.Format = "#,##0.00"
        '
        'lstFields
        '
        Me.lstFields.Location = New System.Drawing.Point(6, 446)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(478, 134)
        Me.lstFields.TabIndex = 1
        '
        'ControlGroupDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblNameCaption)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblParentCaption)
        Me.Controls.Add(Me.lblParent)
        Me.Controls.Add(Me.lblSubGroupsCaption)
        Me.Controls.Add(Me.lblSubGroups)
        Me.Controls.Add(Me.lblAssetsCaption)
        Me.Controls.Add(Me.lblTotalCaption)
        Me.Controls.Add(Me.lblTotal)
        Me.Controls.Add(Me.lblFieldsCaption)
        Me.Controls.Add(Me.dgvAssets)
        Me.Controls.Add(Me.lstFields)
        Me.Name = "ControlGroupDetails"
        Me.Size = New System.Drawing.Size(487, 586)
        CType(Me.dgvAssets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNameCaption As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblParentCaption As System.Windows.Forms.Label
    Friend WithEvents lblParent As System.Windows.Forms.Label
    Friend WithEvents lblSubGroupsCaption As System.Windows.Forms.Label
    Friend WithEvents lblSubGroups As System.Windows.Forms.Label
    Friend WithEvents lblAssetsCaption As System.Windows.Forms.Label
    Friend WithEvents lblTotalCaption As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblFieldsCaption As System.Windows.Forms.Label
    Friend WithEvents dgvAssets As System.Windows.Forms.DataGridView
    Friend WithEvents colInventoryNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPurchaseDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPurchasePrice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
End Class
