<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlAccountData
    Inherits System.Windows.Forms.UserControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.AccountBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblSource = New System.Windows.Forms.Label()
        Me.lblID = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.lblAccountingType = New System.Windows.Forms.Label()
        Me.cboAccountingType = New System.Windows.Forms.ComboBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.cboType = New System.Windows.Forms.ComboBox()
        Me.lblSubType = New System.Windows.Forms.Label()
        Me.cboSubType = New System.Windows.Forms.ComboBox()
        CType(Me.AccountBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AccountBindingSource
        '
        Me.AccountBindingSource.DataSource = GetType(IBaseAccount)
        '
        'lblSource
        '
        Me.lblSource.Location = New System.Drawing.Point(10, 8)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(400, 13)
        Me.lblSource.Tag = "Kopie von"
        '
        'lblID, txtID
        '
        Me.lblID.Location = New System.Drawing.Point(10, 33)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(115, 13)
        Me.lblID.Text = "Kontonummer"
        Me.txtID.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AccountBindingSource, "Id", True))
        Me.txtID.Location = New System.Drawing.Point(130, 30)
        Me.txtID.MaxLength = 20
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(120, 20)
        Me.txtID.TabIndex = 0
        '
        'lblName, txtName
        '
        Me.lblName.Location = New System.Drawing.Point(10, 59)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(115, 13)
        Me.lblName.Text = "Kontobezeichnung"
        Me.txtName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AccountBindingSource, "Name", True))
        Me.txtName.Location = New System.Drawing.Point(130, 56)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(280, 20)
        Me.txtName.TabIndex = 1
        '
        'lblDescription, txtDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(10, 85)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(115, 13)
        Me.lblDescription.Text = "Zusatztext"
        Me.txtDescription.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.AccountBindingSource, "Description", True))
        Me.txtDescription.Location = New System.Drawing.Point(130, 82)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(280, 60)
        Me.txtDescription.TabIndex = 2
        '
        'lblAccountingType, cboAccountingType
        '
        Me.lblAccountingType.Location = New System.Drawing.Point(10, 155)
        Me.lblAccountingType.Name = "lblAccountingType"
        Me.lblAccountingType.Size = New System.Drawing.Size(115, 13)
        Me.lblAccountingType.Text = "Fibu-Typ"
        Me.cboAccountingType.Location = New System.Drawing.Point(130, 152)
        Me.cboAccountingType.Name = "cboAccountingType"
        Me.cboAccountingType.Size = New System.Drawing.Size(180, 21)
        Me.cboAccountingType.TabIndex = 3
        '
        'lblType, cboType
        '
        Me.lblType.Location = New System.Drawing.Point(10, 182)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(115, 13)
        Me.lblType.Text = "Kontentyp"
        Me.cboType.Location = New System.Drawing.Point(130, 179)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(180, 21)
        Me.cboType.TabIndex = 4
        '
        'lblSubType, cboSubType
        '
        Me.lblSubType.Location = New System.Drawing.Point(10, 209)
        Me.lblSubType.Name = "lblSubType"
        Me.lblSubType.Size = New System.Drawing.Size(115, 13)
        Me.lblSubType.Text = "Subtyp"
        Me.cboSubType.Location = New System.Drawing.Point(130, 206)
        Me.cboSubType.Name = "cboSubType"
        Me.cboSubType.Size = New System.Drawing.Size(180, 21)
        Me.cboSubType.TabIndex = 5
        '
        'ControlAccountData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblSource, Me.lblID, Me.txtID, Me.lblName, Me.txtName, Me.lblDescription, Me.txtDescription, Me.lblAccountingType, Me.cboAccountingType, Me.lblType, Me.cboType, Me.lblSubType, Me.cboSubType})
        Me.Name = "ControlAccountData"
        Me.Size = New System.Drawing.Size(421, 273)
        CType(Me.AccountBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents AccountBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblAccountingType As System.Windows.Forms.Label
    Friend WithEvents cboAccountingType As System.Windows.Forms.ComboBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents lblSubType As System.Windows.Forms.Label
    Friend WithEvents cboSubType As System.Windows.Forms.ComboBox
End Class
