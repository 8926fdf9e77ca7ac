<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlСustomFieldData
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
        Me.CustomFieldBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.lblInputLength = New System.Windows.Forms.Label()
        Me.txtInputLength = New System.Windows.Forms.TextBox()
        Me.lblInputLoverLimit = New System.Windows.Forms.Label()
        Me.txtInputLoverLimit = New System.Windows.Forms.TextBox()
        Me.lblInputUpperLimit = New System.Windows.Forms.Label()
        Me.txtInputUpperLimit = New System.Windows.Forms.TextBox()
        Me.lblDateInputLowerLimit = New System.Windows.Forms.Label()
        Me.txtDateInputLowerLimit = New System.Windows.Forms.TextBox()
        Me.lblDateInputUpperLimit = New System.Windows.Forms.Label()
        Me.txtDateInputUpperLimit = New System.Windows.Forms.TextBox()
        Me.lblInputRequired = New System.Windows.Forms.Label()
        Me.chkInputRequired = New System.Windows.Forms.CheckBox()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        CType(Me.CustomFieldBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CustomFieldBindingSource
        '
        Me.CustomFieldBindingSource.DataSource = GetType(CustomField)
        '
        'lblName, txtName
        '
        Me.lblName.Location = New System.Drawing.Point(10, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(150, 13)
        Me.lblName.Text = "Bezeichnung"
        Me.txtName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CustomFieldBindingSource, "Name", True))
        Me.txtName.Location = New System.Drawing.Point(165, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(240, 20)
        Me.txtName.TabIndex = 0
        '
        'lblType, ComboBox1
        '
        Me.lblType.Location = New System.Drawing.Point(10, 42)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(150, 13)
        Me.lblType.Text = "Feldtyp"
        Me.ComboBox1.Location = New System.Drawing.Point(165, 39)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(140, 21)
        Me.ComboBox1.TabIndex = 1
        '
        'lblInputLength, txtInputLength
        '
        Me.lblInputLength.Location = New System.Drawing.Point(10, 69)
        Me.lblInputLength.Name = "lblInputLength"
        Me.lblInputLength.Size = New System.Drawing.Size(150, 13)
        Me.lblInputLength.Text = "Feldlänge"
        Me.txtInputLength.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CustomFieldBindingSource, "InputLength", True))
        Me.txtInputLength.Location = New System.Drawing.Point(165, 66)
        Me.txtInputLength.Name = "txtInputLength"
        Me.txtInputLength.Size = New System.Drawing.Size(140, 20)
        Me.txtInputLength.TabIndex = 2
        '
        'lblInputLoverLimit, txtInputLoverLimit
        '
        Me.lblInputLoverLimit.Location = New System.Drawing.Point(10, 96)
        Me.lblInputLoverLimit.Name = "lblInputLoverLimit"
        Me.lblInputLoverLimit.Size = New System.Drawing.Size(150, 13)
        Me.lblInputLoverLimit.Text = "Untergrenze"
        Me.txtInputLoverLimit.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CustomFieldBindingSource, "InputLoverLimit", True))
        Me.txtInputLoverLimit.Location = New System.Drawing.Point(165, 93)
        Me.txtInputLoverLimit.Name = "txtInputLoverLimit"
        Me.txtInputLoverLimit.Size = New System.Drawing.Size(140, 20)
        Me.txtInputLoverLimit.TabIndex = 3
        '
        'lblInputUpperLimit, txtInputUpperLimit
        '
        Me.lblInputUpperLimit.Location = New System.Drawing.Point(10, 123)
        Me.lblInputUpperLimit.Name = "lblInputUpperLimit"
        Me.lblInputUpperLimit.Size = New System.Drawing.Size(150, 13)
        Me.lblInputUpperLimit.Text = "Obergrenze"
        Me.txtInputUpperLimit.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CustomFieldBindingSource, "InputUpperLimit", True))
        Me.txtInputUpperLimit.Location = New System.Drawing.Point(165, 120)
        Me.txtInputUpperLimit.Name = "txtInputUpperLimit"
        Me.txtInputUpperLimit.Size = New System.Drawing.Size(140, 20)
        Me.txtInputUpperLimit.TabIndex = 4
        '
        'lblDateInputLowerLimit, txtDateInputLowerLimit
        '
        Me.lblDateInputLowerLimit.Location = New System.Drawing.Point(10, 150)
        Me.lblDateInputLowerLimit.Name = "lblDateInputLowerLimit"
        Me.lblDateInputLowerLimit.Size = New System.Drawing.Size(150, 13)
        Me.lblDateInputLowerLimit.Text = "Datum von"
        Me.txtDateInputLowerLimit.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CustomFieldBindingSource, "DateInputLowerLimit", True))
        Me.txtDateInputLowerLimit.Location = New System.Drawing.Point(165, 147)
        Me.txtDateInputLowerLimit.Name = "txtDateInputLowerLimit"
        Me.txtDateInputLowerLimit.Size = New System.Drawing.Size(140, 20)
        Me.txtDateInputLowerLimit.TabIndex = 5
        '
        'lblDateInputUpperLimit, txtDateInputUpperLimit
        '
        Me.lblDateInputUpperLimit.Location = New System.Drawing.Point(10, 177)
        Me.lblDateInputUpperLimit.Name = "lblDateInputUpperLimit"
        Me.lblDateInputUpperLimit.Size = New System.Drawing.Size(150, 13)
        Me.lblDateInputUpperLimit.Text = "Datum bis"
        Me.txtDateInputUpperLimit.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CustomFieldBindingSource, "DateInputUpperLimit", True))
        Me.txtDateInputUpperLimit.Location = New System.Drawing.Point(165, 174)
        Me.txtDateInputUpperLimit.Name = "txtDateInputUpperLimit"
        Me.txtDateInputUpperLimit.Size = New System.Drawing.Size(140, 20)
        Me.txtDateInputUpperLimit.TabIndex = 6
        '
        'lblInputRequired, chkInputRequired
        '
        Me.lblInputRequired.Location = New System.Drawing.Point(10, 204)
        Me.lblInputRequired.Name = "lblInputRequired"
        Me.lblInputRequired.Size = New System.Drawing.Size(150, 13)
        Me.lblInputRequired.Text = "Eingabe obligatorisch"
        Me.chkInputRequired.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.CustomFieldBindingSource, "InputRequired", True))
        Me.chkInputRequired.Location = New System.Drawing.Point(165, 201)
        Me.chkInputRequired.Name = "chkInputRequired"
        Me.chkInputRequired.Size = New System.Drawing.Size(140, 20)
        Me.chkInputRequired.TabIndex = 7
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(10, 245)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 20
        Me.cmdOk.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(290, 245)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 21
        Me.cmdCancel.Text = "Abbrechen"
        '
        'ControlСustomFieldData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblName, Me.txtName, Me.lblType, Me.ComboBox1, Me.lblInputLength, Me.txtInputLength, Me.lblInputLoverLimit, Me.txtInputLoverLimit, Me.lblInputUpperLimit, Me.txtInputUpperLimit, Me.lblDateInputLowerLimit, Me.txtDateInputLowerLimit, Me.lblDateInputUpperLimit, Me.txtDateInputUpperLimit, Me.lblInputRequired, Me.chkInputRequired, Me.cmdOk, Me.cmdCancel})
        Me.Name = "ControlСustomFieldData"
        Me.Size = New System.Drawing.Size(461, 320)
        CType(Me.CustomFieldBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents CustomFieldBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblInputLength As System.Windows.Forms.Label
    Friend WithEvents txtInputLength As System.Windows.Forms.TextBox
    Friend WithEvents lblInputLoverLimit As System.Windows.Forms.Label
    Friend WithEvents txtInputLoverLimit As System.Windows.Forms.TextBox
    Friend WithEvents lblInputUpperLimit As System.Windows.Forms.Label
    Friend WithEvents txtInputUpperLimit As System.Windows.Forms.TextBox
    Friend WithEvents lblDateInputLowerLimit As System.Windows.Forms.Label
    Friend WithEvents txtDateInputLowerLimit As System.Windows.Forms.TextBox
    Friend WithEvents lblDateInputUpperLimit As System.Windows.Forms.Label
    Friend WithEvents txtDateInputUpperLimit As System.Windows.Forms.TextBox
    Friend WithEvents lblInputRequired As System.Windows.Forms.Label
    Friend WithEvents chkInputRequired As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
