<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlDepreciationMethod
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
        Me.DepreciationMethodBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.pnlFields = New System.Windows.Forms.Panel()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblMethodType = New System.Windows.Forms.Label()
        Me.cboMethodType = New System.Windows.Forms.ComboBox()
        Me.lblDepreciationType = New System.Windows.Forms.Label()
        Me.cboDepreciationType = New System.Windows.Forms.ComboBox()
        Me.lblPercentValueOrDuration = New System.Windows.Forms.Label()
        Me.txtPercentValueOrDuration = New System.Windows.Forms.TextBox()
        Me.lblWithImputedInterest = New System.Windows.Forms.Label()
        Me.chkWithImputedInterest = New System.Windows.Forms.CheckBox()
        Me.lblImputedInterest = New System.Windows.Forms.Label()
        Me.txtImputedInterest = New System.Windows.Forms.TextBox()
        Me.lblImputedInterestBase = New System.Windows.Forms.Label()
        Me.cboImputedInterestBase = New System.Windows.Forms.ComboBox()
        Me.lblOverDepreciationType = New System.Windows.Forms.Label()
        Me.cboOverDepreciationType = New System.Windows.Forms.ComboBox()
        Me.lblOverDepreciationAmountOrPercent = New System.Windows.Forms.Label()
        Me.txtOverDepreciationAmountOrPercent = New System.Windows.Forms.TextBox()
        Me.lblOverDepreciationDuration = New System.Windows.Forms.Label()
        Me.txtOverDepreciationDuration = New System.Windows.Forms.TextBox()
        Me.lblImputedInterestOverDepreciation = New System.Windows.Forms.Label()
        Me.chkImputedInterestOverDepreciation = New System.Windows.Forms.CheckBox()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        CType(Me.DepreciationMethodBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFields.SuspendLayout()
        Me.SuspendLayout()
        '
        'DepreciationMethodBindingSource
        '
        Me.DepreciationMethodBindingSource.DataSource = GetType(DepreciationMethod)
        '
        'lblName, txtName
        '
        Me.lblName.Location = New System.Drawing.Point(10, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(150, 13)
        Me.lblName.Text = "Bezeichnung"
        Me.txtName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DepreciationMethodBindingSource, "Name", True))
        Me.txtName.Location = New System.Drawing.Point(165, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(140, 20)
        Me.txtName.TabIndex = 0
        '
        'lblMethodType, cboMethodType
        '
        Me.lblMethodType.Location = New System.Drawing.Point(10, 42)
        Me.lblMethodType.Name = "lblMethodType"
        Me.lblMethodType.Size = New System.Drawing.Size(150, 13)
        Me.lblMethodType.Text = "Methode"
        Me.cboMethodType.Location = New System.Drawing.Point(165, 39)
        Me.cboMethodType.Name = "cboMethodType"
        Me.cboMethodType.Size = New System.Drawing.Size(140, 21)
        Me.cboMethodType.TabIndex = 1
        '
        'lblDepreciationType, cboDepreciationType
        '
        Me.lblDepreciationType.Location = New System.Drawing.Point(10, 69)
        Me.lblDepreciationType.Name = "lblDepreciationType"
        Me.lblDepreciationType.Size = New System.Drawing.Size(150, 13)
        Me.lblDepreciationType.Text = "Abschreibungsart"
        Me.cboDepreciationType.Location = New System.Drawing.Point(165, 66)
        Me.cboDepreciationType.Name = "cboDepreciationType"
        Me.cboDepreciationType.Size = New System.Drawing.Size(140, 21)
        Me.cboDepreciationType.TabIndex = 2
        '
        'lblPercentValueOrDuration, txtPercentValueOrDuration
        '
        Me.lblPercentValueOrDuration.Location = New System.Drawing.Point(10, 96)
        Me.lblPercentValueOrDuration.Name = "lblPercentValueOrDuration"
        Me.lblPercentValueOrDuration.Size = New System.Drawing.Size(150, 13)
        Me.lblPercentValueOrDuration.Text = "Prozentsatz / Dauer"
        Me.txtPercentValueOrDuration.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DepreciationMethodBindingSource, "PercentValueOrDuration", True))
        Me.txtPercentValueOrDuration.Location = New System.Drawing.Point(165, 93)
        Me.txtPercentValueOrDuration.Name = "txtPercentValueOrDuration"
        Me.txtPercentValueOrDuration.Size = New System.Drawing.Size(140, 20)
        Me.txtPercentValueOrDuration.TabIndex = 3
        '
        'lblWithImputedInterest, chkWithImputedInterest
        '
        Me.lblWithImputedInterest.Location = New System.Drawing.Point(10, 123)
        Me.lblWithImputedInterest.Name = "lblWithImputedInterest"
        Me.lblWithImputedInterest.Size = New System.Drawing.Size(150, 13)
        Me.lblWithImputedInterest.Text = "Mit kalk. Zinsen"
        Me.chkWithImputedInterest.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.DepreciationMethodBindingSource, "WithImputedInterest", True))
        Me.chkWithImputedInterest.Location = New System.Drawing.Point(165, 120)
        Me.chkWithImputedInterest.Name = "chkWithImputedInterest"
        Me.chkWithImputedInterest.Size = New System.Drawing.Size(140, 20)
        Me.chkWithImputedInterest.TabIndex = 4
        '
        'lblImputedInterest, txtImputedInterest
        '
        Me.lblImputedInterest.Location = New System.Drawing.Point(10, 150)
        Me.lblImputedInterest.Name = "lblImputedInterest"
        Me.lblImputedInterest.Size = New System.Drawing.Size(150, 13)
        Me.lblImputedInterest.Text = "Zinssatz"
        Me.txtImputedInterest.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DepreciationMethodBindingSource, "ImputedInterest", True))
        Me.txtImputedInterest.Location = New System.Drawing.Point(165, 147)
        Me.txtImputedInterest.Name = "txtImputedInterest"
        Me.txtImputedInterest.Size = New System.Drawing.Size(140, 20)
        Me.txtImputedInterest.TabIndex = 5
        '
        'lblImputedInterestBase, cboImputedInterestBase
        '
        Me.lblImputedInterestBase.Location = New System.Drawing.Point(10, 177)
        Me.lblImputedInterestBase.Name = "lblImputedInterestBase"
        Me.lblImputedInterestBase.Size = New System.Drawing.Size(150, 13)
        Me.lblImputedInterestBase.Text = "Zinsbasis"
        Me.cboImputedInterestBase.Location = New System.Drawing.Point(165, 174)
        Me.cboImputedInterestBase.Name = "cboImputedInterestBase"
        Me.cboImputedInterestBase.Size = New System.Drawing.Size(140, 21)
        Me.cboImputedInterestBase.TabIndex = 6
        '
        'lblOverDepreciationType, cboOverDepreciationType
        '
        Me.lblOverDepreciationType.Location = New System.Drawing.Point(10, 204)
        Me.lblOverDepreciationType.Name = "lblOverDepreciationType"
        Me.lblOverDepreciationType.Size = New System.Drawing.Size(150, 13)
        Me.lblOverDepreciationType.Text = "Überabschreibung"
        Me.cboOverDepreciationType.Location = New System.Drawing.Point(165, 201)
        Me.cboOverDepreciationType.Name = "cboOverDepreciationType"
        Me.cboOverDepreciationType.Size = New System.Drawing.Size(140, 21)
        Me.cboOverDepreciationType.TabIndex = 7
        '
        'lblOverDepreciationAmountOrPercent, txtOverDepreciationAmountOrPercent
        '
        Me.lblOverDepreciationAmountOrPercent.Location = New System.Drawing.Point(10, 231)
        Me.lblOverDepreciationAmountOrPercent.Name = "lblOverDepreciationAmountOrPercent"
        Me.lblOverDepreciationAmountOrPercent.Size = New System.Drawing.Size(150, 13)
        Me.lblOverDepreciationAmountOrPercent.Text = "Betrag / Prozentsatz"
        Me.txtOverDepreciationAmountOrPercent.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DepreciationMethodBindingSource, "OverDepreciationAmountOrPercent", True))
        Me.txtOverDepreciationAmountOrPercent.Location = New System.Drawing.Point(165, 228)
        Me.txtOverDepreciationAmountOrPercent.Name = "txtOverDepreciationAmountOrPercent"
        Me.txtOverDepreciationAmountOrPercent.Size = New System.Drawing.Size(140, 20)
        Me.txtOverDepreciationAmountOrPercent.TabIndex = 8
        '
        'lblOverDepreciationDuration, txtOverDepreciationDuration
        '
        Me.lblOverDepreciationDuration.Location = New System.Drawing.Point(10, 258)
        Me.lblOverDepreciationDuration.Name = "lblOverDepreciationDuration"
        Me.lblOverDepreciationDuration.Size = New System.Drawing.Size(150, 13)
        Me.lblOverDepreciationDuration.Text = "Dauer"
        Me.txtOverDepreciationDuration.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.DepreciationMethodBindingSource, "OverDepreciationDuration", True))
        Me.txtOverDepreciationDuration.Location = New System.Drawing.Point(165, 255)
        Me.txtOverDepreciationDuration.Name = "txtOverDepreciationDuration"
        Me.txtOverDepreciationDuration.Size = New System.Drawing.Size(140, 20)
        Me.txtOverDepreciationDuration.TabIndex = 9
        '
        'lblImputedInterestOverDepreciation, chkImputedInterestOverDepreciation
        '
        Me.lblImputedInterestOverDepreciation.Location = New System.Drawing.Point(10, 285)
        Me.lblImputedInterestOverDepreciation.Name = "lblImputedInterestOverDepreciation"
        Me.lblImputedInterestOverDepreciation.Size = New System.Drawing.Size(150, 13)
        Me.lblImputedInterestOverDepreciation.Text = "Zinsen auf Überabschreibung"
        Me.chkImputedInterestOverDepreciation.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.DepreciationMethodBindingSource, "ImputedInterestOverDepreciation", True))
        Me.chkImputedInterestOverDepreciation.Location = New System.Drawing.Point(165, 282)
        Me.chkImputedInterestOverDepreciation.Name = "chkImputedInterestOverDepreciation"
        Me.chkImputedInterestOverDepreciation.Size = New System.Drawing.Size(140, 20)
        Me.chkImputedInterestOverDepreciation.TabIndex = 10
        '
        'pnlFields
        '
        Me.pnlFields.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblName, Me.txtName, Me.lblMethodType, Me.cboMethodType, Me.lblDepreciationType, Me.cboDepreciationType, Me.lblPercentValueOrDuration, Me.txtPercentValueOrDuration, Me.lblWithImputedInterest, Me.chkWithImputedInterest, Me.lblImputedInterest, Me.txtImputedInterest, Me.lblImputedInterestBase, Me.cboImputedInterestBase, Me.lblOverDepreciationType, Me.cboOverDepreciationType, Me.lblOverDepreciationAmountOrPercent, Me.txtOverDepreciationAmountOrPercent, Me.lblOverDepreciationDuration, Me.txtOverDepreciationDuration, Me.lblImputedInterestOverDepreciation, Me.chkImputedInterestOverDepreciation})
        Me.pnlFields.Location = New System.Drawing.Point(0, 0)
        Me.pnlFields.Name = "pnlFields"
        Me.pnlFields.Size = New System.Drawing.Size(319, 310)
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.cmdOk.Location = New System.Drawing.Point(10, 550)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 20
        Me.cmdOk.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(230, 550)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 21
        Me.cmdCancel.Text = "Abbrechen"
        '
        'ControlDepreciationMethod
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlFields)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.Name = "ControlDepreciationMethod"
        Me.Size = New System.Drawing.Size(319, 585)
        CType(Me.DepreciationMethodBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFields.ResumeLayout(False)
        Me.pnlFields.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents DepreciationMethodBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents pnlFields As System.Windows.Forms.Panel
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblMethodType As System.Windows.Forms.Label
    Friend WithEvents cboMethodType As System.Windows.Forms.ComboBox
    Friend WithEvents lblDepreciationType As System.Windows.Forms.Label
    Friend WithEvents cboDepreciationType As System.Windows.Forms.ComboBox
    Friend WithEvents lblPercentValueOrDuration As System.Windows.Forms.Label
    Friend WithEvents txtPercentValueOrDuration As System.Windows.Forms.TextBox
    Friend WithEvents lblWithImputedInterest As System.Windows.Forms.Label
    Friend WithEvents chkWithImputedInterest As System.Windows.Forms.CheckBox
    Friend WithEvents lblImputedInterest As System.Windows.Forms.Label
    Friend WithEvents txtImputedInterest As System.Windows.Forms.TextBox
    Friend WithEvents lblImputedInterestBase As System.Windows.Forms.Label
    Friend WithEvents cboImputedInterestBase As System.Windows.Forms.ComboBox
    Friend WithEvents lblOverDepreciationType As System.Windows.Forms.Label
    Friend WithEvents cboOverDepreciationType As System.Windows.Forms.ComboBox
    Friend WithEvents lblOverDepreciationAmountOrPercent As System.Windows.Forms.Label
    Friend WithEvents txtOverDepreciationAmountOrPercent As System.Windows.Forms.TextBox
    Friend WithEvents lblOverDepreciationDuration As System.Windows.Forms.Label
    Friend WithEvents txtOverDepreciationDuration As System.Windows.Forms.TextBox
    Friend WithEvents lblImputedInterestOverDepreciation As System.Windows.Forms.Label
    Friend WithEvents chkImputedInterestOverDepreciation As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
