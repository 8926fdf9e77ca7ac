<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlOrganizationalUnit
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
        Me.OrganizationalUnitBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblKst = New System.Windows.Forms.Label()
        Me.lblManager = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.TxtLabelProvider1 = New Ixtelix.TextTranslation.Component.TxtLabelProvider()
        CType(Me.OrganizationalUnitBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OrganizationalUnitBindingSource
        '
        Me.OrganizationalUnitBindingSource.DataSource = GetType(OrganizationalUnit)
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(3, 10)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(69, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Bezeichnung"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.lblName, New Ixtelix.TextTranslation.Component.TxtLabelKey(14, 3))
        '
        'lblKst
        '
        Me.lblKst.AutoSize = True
        Me.lblKst.Location = New System.Drawing.Point(3, 52)
        Me.lblKst.Name = "lblKst"
        Me.lblKst.Size = New System.Drawing.Size(39, 13)
        Me.lblKst.TabIndex = 2
        Me.lblKst.Text = "Kst/Ktr.-Nummer"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.lblKst, New Ixtelix.TextTranslation.Component.TxtLabelKey(47, 7))
        '
        'lblManager
        '
        Me.lblManager.AutoSize = True
        Me.lblManager.Location = New System.Drawing.Point(3, 99)
        Me.lblManager.Name = "lblManager"
        Me.lblManager.Size = New System.Drawing.Size(116, 13)
        Me.lblManager.TabIndex = 4
        Me.lblManager.Text = "Verantwortliche Person"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.lblManager, New Ixtelix.TextTranslation.Component.TxtLabelKey(89, 6))
        '
        'TextBox1
        '
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OrganizationalUnitBindingSource, "Name", True))
        Me.TextBox1.Location = New System.Drawing.Point(6, 26)
        Me.TextBox1.MaxLength = 50
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(217, 20)
        Me.TextBox1.TabIndex = 1
        '
        'TextBox2
        '
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.OrganizationalUnitBindingSource, "CostCenterManager", True))
        Me.TextBox2.Location = New System.Drawing.Point(6, 115)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(217, 20)
        Me.TextBox2.TabIndex = 5
        '
        'ComboBox1
        '
        Me.ComboBox1.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.OrganizationalUnitBindingSource, "CostProfitCenter", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(6, 68)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(217, 21)
        Me.ComboBox1.TabIndex = 3
        '
        'TxtLabelProvider1
        '
        Me.TxtLabelProvider1.ProductNumber = 25
        '
        'ControlOrganizationalUnit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.lblManager)
        Me.Controls.Add(Me.lblKst)
        Me.Controls.Add(Me.lblName)
        Me.Name = "ControlOrganizationalUnit"
        Me.Size = New System.Drawing.Size(243, 147)
        CType(Me.OrganizationalUnitBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents OrganizationalUnitBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblKst As System.Windows.Forms.Label
    Friend WithEvents lblManager As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents TxtLabelProvider1 As TextTranslation.Component.TxtLabelProvider
End Class
