<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlAssetOverview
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
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblInventoryNumber = New System.Windows.Forms.Label()
        Me.txtInventoryNumber = New System.Windows.Forms.TextBox()
        Me.lblSerialNumber = New System.Windows.Forms.Label()
        Me.txtSerialNumber = New System.Windows.Forms.TextBox()
        Me.lblPolicyNumber = New System.Windows.Forms.Label()
        Me.txtPolicyNumber = New System.Windows.Forms.TextBox()
        Me.lblPurchaseDate = New System.Windows.Forms.Label()
        Me.txtPurchaseDate = New System.Windows.Forms.TextBox()
        Me.lblPurchasePrice = New System.Windows.Forms.Label()
        Me.txtPurchasePrice = New System.Windows.Forms.TextBox()
        Me.lblMarketValue = New System.Windows.Forms.Label()
        Me.txtMarketValue = New System.Windows.Forms.TextBox()
        Me.lblInsuranceValue = New System.Windows.Forms.Label()
        Me.txtInsuranceValue = New System.Windows.Forms.TextBox()
        Me.lblUserDefined = New System.Windows.Forms.Label()
        Me.txtUserDefined = New System.Windows.Forms.TextBox()
        Me.AssetBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.AssetBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(14, 18)
        Me.lblName.Name = "lblName"
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Bezeichnung"
        '
        'txtName
        '
        Me.txtName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AssetBindingSource, "Name", True))
        Me.txtName.Location = New System.Drawing.Point(140, 15)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(440, 20)
        Me.txtName.TabIndex = 1
        '
        'lblInventoryNumber
        '
        Me.lblInventoryNumber.AutoSize = True
        Me.lblInventoryNumber.Location = New System.Drawing.Point(14, 48)
        Me.lblInventoryNumber.Name = "lblInventoryNumber"
        Me.lblInventoryNumber.TabIndex = 2
        Me.lblInventoryNumber.Text = "Inventar-Nr."
        '
        'txtInventoryNumber
        '
        Me.txtInventoryNumber.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AssetBindingSource, "InventoryNumber", True))
        Me.txtInventoryNumber.Location = New System.Drawing.Point(140, 45)
        Me.txtInventoryNumber.Name = "txtInventoryNumber"
        Me.txtInventoryNumber.Size = New System.Drawing.Size(200, 20)
        Me.txtInventoryNumber.TabIndex = 3
        '
        'lblSerialNumber
        '
        Me.lblSerialNumber.AutoSize = True
        Me.lblSerialNumber.Location = New System.Drawing.Point(14, 78)
        Me.lblSerialNumber.Name = "lblSerialNumber"
        Me.lblSerialNumber.TabIndex = 4
        Me.lblSerialNumber.Text = "Serien-Nr."
        '
        'txtSerialNumber
        '
        Me.txtSerialNumber.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AssetBindingSource, "SerialNumber", True))
        Me.txtSerialNumber.Location = New System.Drawing.Point(140, 75)
        Me.txtSerialNumber.Name = "txtSerialNumber"
        Me.txtSerialNumber.Size = New System.Drawing.Size(200, 20)
        Me.txtSerialNumber.TabIndex = 5
        '
        'lblPolicyNumber
        '
        Me.lblPolicyNumber.AutoSize = True
        Me.lblPolicyNumber.Location = New System.Drawing.Point(14, 108)
        Me.lblPolicyNumber.Name = "lblPolicyNumber"
        Me.lblPolicyNumber.TabIndex = 6
        Me.lblPolicyNumber.Text = "Policen-Nr."
        '
        'txtPolicyNumber
        '
        Me.txtPolicyNumber.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AssetBindingSource, "PolicyNumber", True))
        Me.txtPolicyNumber.Location = New System.Drawing.Point(140, 105)
        Me.txtPolicyNumber.Name = "txtPolicyNumber"
        Me.txtPolicyNumber.Size = New System.Drawing.Size(200, 20)
        Me.txtPolicyNumber.TabIndex = 7
        '
        'lblPurchaseDate
        '
        Me.lblPurchaseDate.AutoSize = True
        Me.lblPurchaseDate.Location = New System.Drawing.Point(14, 138)
        Me.lblPurchaseDate.Name = "lblPurchaseDate"
        Me.lblPurchaseDate.TabIndex = 8
        Me.lblPurchaseDate.Text = "Kaufdatum"
        '
        'txtPurchaseDate
        '
        Me.txtPurchaseDate.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AssetBindingSource, "PurchaseDate", True))
        Me.txtPurchaseDate.Location = New System.Drawing.Point(140, 135)
        Me.txtPurchaseDate.Name = "txtPurchaseDate"
        Me.txtPurchaseDate.Size = New System.Drawing.Size(200, 20)
        Me.txtPurchaseDate.TabIndex = 9
        '
        'lblPurchasePrice
        '
        Me.lblPurchasePrice.AutoSize = True
        Me.lblPurchasePrice.Location = New System.Drawing.Point(14, 168)
        Me.lblPurchasePrice.Name = "lblPurchasePrice"
        Me.lblPurchasePrice.TabIndex = 10
        Me.lblPurchasePrice.Text = "Kaufpreis"
        '
        'txtPurchasePrice
        '
        Me.txtPurchasePrice.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AssetBindingSource, "PurchasePrice", True))
        Me.txtPurchasePrice.Location = New System.Drawing.Point(140, 165)
        Me.txtPurchasePrice.Name = "txtPurchasePrice"
        Me.txtPurchasePrice.Size = New System.Drawing.Size(200, 20)
        Me.txtPurchasePrice.TabIndex = 11
        '
        'lblMarketValue
        '
        Me.lblMarketValue.AutoSize = True
        Me.lblMarketValue.Location = New System.Drawing.Point(14, 198)
        Me.lblMarketValue.Name = "lblMarketValue"
        Me.lblMarketValue.TabIndex = 12
        Me.lblMarketValue.Text = "Marktwert"
        '
        'txtMarketValue
        '
        Me.txtMarketValue.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AssetBindingSource, "MarketValue", True))
        Me.txtMarketValue.Location = New System.Drawing.Point(140, 195)
        Me.txtMarketValue.Name = "txtMarketValue"
        Me.txtMarketValue.Size = New System.Drawing.Size(200, 20)
        Me.txtMarketValue.TabIndex = 13
        '
        'lblInsuranceValue
        '
        Me.lblInsuranceValue.AutoSize = True
        Me.lblInsuranceValue.Location = New System.Drawing.Point(14, 228)
        Me.lblInsuranceValue.Name = "lblInsuranceValue"
        Me.lblInsuranceValue.TabIndex = 14
        Me.lblInsuranceValue.Text = "Versicherungswert"
        '
        'txtInsuranceValue
        '
        Me.txtInsuranceValue.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AssetBindingSource, "InsuranceValue", True))
        Me.txtInsuranceValue.Location = New System.Drawing.Point(140, 225)
        Me.txtInsuranceValue.Name = "txtInsuranceValue"
        Me.txtInsuranceValue.Size = New System.Drawing.Size(200, 20)
        Me.txtInsuranceValue.TabIndex = 15
        '
        'lblUserDefined
        '
        Me.lblUserDefined.AutoSize = True
        Me.lblUserDefined.Location = New System.Drawing.Point(14, 258)
        Me.lblUserDefined.Name = "lblUserDefined"
        Me.lblUserDefined.TabIndex = 16
        Me.lblUserDefined.Text = "Benutzerdefiniert"
        '
        'txtUserDefined
        '
        Me.txtUserDefined.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AssetBindingSource, "UserDefined", True))
        Me.txtUserDefined.Location = New System.Drawing.Point(140, 255)
        Me.txtUserDefined.Name = "txtUserDefined"
        Me.txtUserDefined.Size = New System.Drawing.Size(440, 20)
        Me.txtUserDefined.TabIndex = 17
        '
        'AssetBindingSource
        '
        Me.AssetBindingSource.DataSource = GetType(Ixtelix.Columna.Api.Asset)
        '
        'ControlAssetOverview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblInventoryNumber)
        Me.Controls.Add(Me.txtInventoryNumber)
        Me.Controls.Add(Me.lblSerialNumber)
        Me.Controls.Add(Me.txtSerialNumber)
        Me.Controls.Add(Me.lblPolicyNumber)
        Me.Controls.Add(Me.txtPolicyNumber)
        Me.Controls.Add(Me.lblPurchaseDate)
        Me.Controls.Add(Me.txtPurchaseDate)
        Me.Controls.Add(Me.lblPurchasePrice)
        Me.Controls.Add(Me.txtPurchasePrice)
        Me.Controls.Add(Me.lblMarketValue)
        Me.Controls.Add(Me.txtMarketValue)
        Me.Controls.Add(Me.lblInsuranceValue)
        Me.Controls.Add(Me.txtInsuranceValue)
        Me.Controls.Add(Me.lblUserDefined)
        Me.Controls.Add(Me.txtUserDefined)
        Me.Name = "ControlAssetOverview"
        Me.Size = New System.Drawing.Size(616, 558)
        CType(Me.AssetBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblInventoryNumber As System.Windows.Forms.Label
    Friend WithEvents txtInventoryNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblSerialNumber As System.Windows.Forms.Label
    Friend WithEvents txtSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblPolicyNumber As System.Windows.Forms.Label
    Friend WithEvents txtPolicyNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblPurchaseDate As System.Windows.Forms.Label
    Friend WithEvents txtPurchaseDate As System.Windows.Forms.TextBox
    Friend WithEvents lblPurchasePrice As System.Windows.Forms.Label
    Friend WithEvents txtPurchasePrice As System.Windows.Forms.TextBox
    Friend WithEvents lblMarketValue As System.Windows.Forms.Label
    Friend WithEvents txtMarketValue As System.Windows.Forms.TextBox
    Friend WithEvents lblInsuranceValue As System.Windows.Forms.Label
    Friend WithEvents txtInsuranceValue As System.Windows.Forms.TextBox
    Friend WithEvents lblUserDefined As System.Windows.Forms.Label
    Friend WithEvents txtUserDefined As System.Windows.Forms.TextBox
    Private WithEvents AssetBindingSource As System.Windows.Forms.BindingSource
End Class
