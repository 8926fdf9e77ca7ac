<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlManualMethodValues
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
        Me.components = New System.ComponentModel.Container()
        Dim TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
        Me.lblAssetName = New System.Windows.Forms.Label()
        Me.txtAssetName = New System.Windows.Forms.TextBox()
        Me.AssetBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblDepreciationMethod = New System.Windows.Forms.Label()
        Me.txtDepreciationMethod = New System.Windows.Forms.TextBox()
        Me.DepreciationMethodBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.dgvManualMethodValues = New Ixtelix.Utilities.ExtendedDataGridView(Me.components)
        Me.dgvTxtYear = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvChkAmountLocked = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.dgvTxtKey = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtPlanId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtDepreciationMethodId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvTxtAssetId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ManualMethodValuesBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblTotals = New System.Windows.Forms.Label()
        Me.txtTotalAnbu = New System.Windows.Forms.TextBox()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        TableLayoutPanel1.SuspendLayout()
        CType(Me.AssetBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DepreciationMethodBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvManualMethodValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ManualMethodValuesBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        TableLayoutPanel1.ColumnCount = 6
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        TableLayoutPanel1.Controls.Add(Me.lblAssetName, 0, 0)
        TableLayoutPanel1.Controls.Add(Me.txtAssetName, 0, 1)
        TableLayoutPanel1.Controls.Add(Me.lblDepreciationMethod, 0, 2)
        TableLayoutPanel1.Controls.Add(Me.txtDepreciationMethod, 0, 3)
        TableLayoutPanel1.Controls.Add(Me.dgvManualMethodValues, 0, 5)
        TableLayoutPanel1.Controls.Add(Me.lblTotals, 0, 7)
        TableLayoutPanel1.Controls.Add(Me.txtTotalAnbu, 1, 7)
        TableLayoutPanel1.Controls.Add(Me.cmdOk, 4, 8)
        TableLayoutPanel1.Controls.Add(Me.cmdCancel, 5, 8)
        TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        TableLayoutPanel1.RowCount = 9
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        TableLayoutPanel1.Size = New System.Drawing.Size(450, 580)
        TableLayoutPanel1.TabIndex = 0
        '
        'lblAssetName
        '
        Me.lblAssetName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAssetName.AutoSize = True
        TableLayoutPanel1.SetColumnSpan(Me.lblAssetName, 3)
        Me.lblAssetName.Location = New System.Drawing.Point(3, 7)
        Me.lblAssetName.Name = "lblAssetName"
        Me.lblAssetName.Size = New System.Drawing.Size(219, 13)
        Me.lblAssetName.TabIndex = 0
        Me.lblAssetName.Text = "Werte für Anlage"
        '
        'txtAssetName
        '
        Me.txtAssetName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        TableLayoutPanel1.SetColumnSpan(Me.txtAssetName, 3)
        Me.txtAssetName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AssetBindingSource, "Name", True))
        Me.txtAssetName.Enabled = False
        Me.txtAssetName.Location = New System.Drawing.Point(3, 23)
        Me.txtAssetName.Name = "txtAssetName"
        Me.txtAssetName.Size = New System.Drawing.Size(219, 20)
        Me.txtAssetName.TabIndex = 1
        Me.txtAssetName.TabStop = False
        '
        'AssetBindingSource
        '
        Me.AssetBindingSource.DataSource = GetType(Global.Ixtelix.Columna.Api.Asset)
        '
        'lblDepreciationMethod
        '
        Me.lblDepreciationMethod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDepreciationMethod.AutoSize = True
        TableLayoutPanel1.SetColumnSpan(Me.lblDepreciationMethod, 3)
        Me.lblDepreciationMethod.Location = New System.Drawing.Point(3, 53)
        Me.lblDepreciationMethod.Name = "lblDepreciationMethod"
        Me.lblDepreciationMethod.Size = New System.Drawing.Size(219, 13)
        Me.lblDepreciationMethod.TabIndex = 2
        Me.lblDepreciationMethod.Text = "Name der Methode"
        '
        'txtDepreciationMethod
        '
        Me.txtDepreciationMethod.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        TableLayoutPanel1.SetColumnSpan(Me.txtDepreciationMethod, 3)
        Me.txtDepreciationMethod.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DepreciationMethodBindingSource, "Name", True))
        Me.txtDepreciationMethod.Enabled = False
        Me.txtDepreciationMethod.Location = New System.Drawing.Point(3, 69)
        Me.txtDepreciationMethod.Name = "txtDepreciationMethod"
        Me.txtDepreciationMethod.Size = New System.Drawing.Size(219, 20)
        Me.txtDepreciationMethod.TabIndex = 3
        Me.txtDepreciationMethod.TabStop = False
        '
        'DepreciationMethodBindingSource
        '
        Me.DepreciationMethodBindingSource.DataSource = GetType(Global.Ixtelix.Columna.Api.DepreciationMethod)
        '
        'dgvManualMethodValues
        '
        Me.dgvManualMethodValues.AllowUserToAddRows = False
        Me.dgvManualMethodValues.AllowUserToResizeRows = False
        Me.dgvManualMethodValues.AutoGenerateColumns = False
        Me.dgvManualMethodValues.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvManualMethodValues.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvManualMethodValues.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.dgvManualMethodValues.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvManualMethodValues.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgvTxtYear, Me.dgvTxtAmount, Me.dgvChkAmountLocked, Me.dgvTxtKey, Me.dgvTxtPlanId, Me.dgvTxtId, Me.dgvTxtDepreciationMethodId, Me.dgvTxtAssetId})
        TableLayoutPanel1.SetColumnSpan(Me.dgvManualMethodValues, 6)
        Me.dgvManualMethodValues.DataSource = Me.ManualMethodValuesBindingSource
        Me.dgvManualMethodValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvManualMethodValues.Location = New System.Drawing.Point(3, 105)
        Me.dgvManualMethodValues.MultiSelect = False
        Me.dgvManualMethodValues.Name = "dgvManualMethodValues"
        Me.dgvManualMethodValues.RowHeadersVisible = False
        Me.dgvManualMethodValues.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvManualMethodValues.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvManualMethodValues.ShowEditingIcon = False
        Me.dgvManualMethodValues.Size = New System.Drawing.Size(444, 407)
        Me.dgvManualMethodValues.TabIndex = 4
        '
        'dgvTxtYear
        '
        Me.dgvTxtYear.DataPropertyName = "Year"
        Me.dgvTxtYear.HeaderText = "Year"
        Me.dgvTxtYear.Name = "dgvTxtYear"
        Me.dgvTxtYear.ReadOnly = True
        Me.dgvTxtYear.Width = 50
        '
        'dgvTxtAmount
        '
        Me.dgvTxtAmount.DataPropertyName = "Amount"
        Me.dgvTxtAmount.HeaderText = "Amount"
        Me.dgvTxtAmount.Name = "dgvTxtAmount"
        '
        'dgvChkAmountLocked
        '
        Me.dgvChkAmountLocked.DataPropertyName = "AmountLocked"
        Me.dgvChkAmountLocked.HeaderText = "AmountLocked"
        Me.dgvChkAmountLocked.Name = "dgvChkAmountLocked"
        Me.dgvChkAmountLocked.Visible = False
        '
        'dgvTxtKey
        '
        Me.dgvTxtKey.DataPropertyName = "Key"
        Me.dgvTxtKey.HeaderText = "Key"
        Me.dgvTxtKey.Name = "dgvTxtKey"
        Me.dgvTxtKey.ReadOnly = True
        Me.dgvTxtKey.Visible = False
        '
        'dgvTxtPlanId
        '
        Me.dgvTxtPlanId.DataPropertyName = "PlanId"
        Me.dgvTxtPlanId.HeaderText = "PlanId"
        Me.dgvTxtPlanId.Name = "dgvTxtPlanId"
        Me.dgvTxtPlanId.Visible = False
        '
        'dgvTxtId
        '
        Me.dgvTxtId.DataPropertyName = "Id"
        Me.dgvTxtId.HeaderText = "Id"
        Me.dgvTxtId.Name = "dgvTxtId"
        Me.dgvTxtId.ReadOnly = True
        Me.dgvTxtId.Visible = False
        '
        'dgvTxtDepreciationMethodId
        '
        Me.dgvTxtDepreciationMethodId.DataPropertyName = "DepreciationMethodId"
        Me.dgvTxtDepreciationMethodId.HeaderText = "DepreciationMethodId"
        Me.dgvTxtDepreciationMethodId.Name = "dgvTxtDepreciationMethodId"
        Me.dgvTxtDepreciationMethodId.Visible = False
        '
        'dgvTxtAssetId
        '
        Me.dgvTxtAssetId.DataPropertyName = "AssetId"
        Me.dgvTxtAssetId.HeaderText = "AssetId"
        Me.dgvTxtAssetId.Name = "dgvTxtAssetId"
        Me.dgvTxtAssetId.Visible = False
        '
        'ManualMethodValuesBindingSource
        '
        Me.ManualMethodValuesBindingSource.DataSource = GetType(Global.Ixtelix.Columna.Api.ManualMethodValues)
        '
        'lblTotals
        '
        Me.lblTotals.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotals.AutoSize = True
        Me.lblTotals.Location = New System.Drawing.Point(3, 531)
        Me.lblTotals.Name = "lblTotals"
        Me.lblTotals.Size = New System.Drawing.Size(80, 13)
        Me.lblTotals.TabIndex = 5
        Me.lblTotals.Text = "Total"
        '
        'txtTotalAnbu
        '
        Me.txtTotalAnbu.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalAnbu.Location = New System.Drawing.Point(89, 528)
        Me.txtTotalAnbu.Name = "txtTotalAnbu"
        Me.txtTotalAnbu.ReadOnly = True
        Me.txtTotalAnbu.Size = New System.Drawing.Size(80, 20)
        Me.txtTotalAnbu.TabIndex = 6
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(281, 554)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 23)
        Me.cmdOk.TabIndex = 7
        Me.cmdOk.Text = "&OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(367, 554)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 23)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'ControlManualMethodValues
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(TableLayoutPanel1)
        Me.Name = "ControlManualMethodValues"
        Me.Size = New System.Drawing.Size(450, 580)
        TableLayoutPanel1.ResumeLayout(False)
        TableLayoutPanel1.PerformLayout()
        CType(Me.AssetBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DepreciationMethodBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvManualMethodValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ManualMethodValuesBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents txtDepreciationMethod As System.Windows.Forms.TextBox
    Private WithEvents dgvManualMethodValues As Ixtelix.Utilities.ExtendedDataGridView
    Private WithEvents txtTotalAnbu As System.Windows.Forms.TextBox
    Private WithEvents txtAssetName As System.Windows.Forms.TextBox
    Private WithEvents AssetBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents DepreciationMethodBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents RaiseChangeEventsDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents ManualMethodValuesBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents dgvTxtYear As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvChkAmountLocked As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents dgvTxtKey As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtPlanId As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtId As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtDepreciationMethodId As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents dgvTxtAssetId As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents lblAssetName As System.Windows.Forms.Label
    Private WithEvents lblTotals As System.Windows.Forms.Label
    Private WithEvents lblDepreciationMethod As System.Windows.Forms.Label
    Private WithEvents cmdOk As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button

End Class
