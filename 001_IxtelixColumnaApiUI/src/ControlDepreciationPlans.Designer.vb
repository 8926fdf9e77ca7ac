<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlDepreciationPlans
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
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.colText = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStartDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEndDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNextExecutionDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDepreciationMethod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDepreciationValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAccountNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStateAsString = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DepreciationPlansBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DepreciationPlansBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colText, Me.colStartDate, Me.colEndDate, Me.colNextExecutionDate, Me.colDepreciationMethod, Me.colDepreciationValue, Me.colAccountNr, Me.colStateAsString})
        Me.DataGridView1.DataSource = Me.DepreciationPlansBindingSource
        Me.DataGridView1.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(688, 440)
        Me.DataGridView1.TabIndex = 0
        '
        'colText
        '
        Me.colText.DataPropertyName = "Text"
        Me.colText.HeaderText = "Text"
        Me.colText.Name = "colText"
        Me.colText.Width = 170
        '
        'colStartDate
        '
        Me.colStartDate.DataPropertyName = "StartDate"
        Me.colStartDate.HeaderText = "Beginn"
        Me.colStartDate.Name = "colStartDate"
        Me.colStartDate.Width = 75
        Me.colStartDate.DefaultCellStyle.Format = "d"
        '
        'colEndDate
        '
        Me.colEndDate.DataPropertyName = "EndDate"
        Me.colEndDate.HeaderText = "Ende"
        Me.colEndDate.Name = "colEndDate"
        Me.colEndDate.Width = 75
        Me.colEndDate.DefaultCellStyle.Format = "d"
        '
        'colNextExecutionDate
        '
        Me.colNextExecutionDate.DataPropertyName = "NextExecutionDate"
        Me.colNextExecutionDate.HeaderText = "Nächste Ausführung"
        Me.colNextExecutionDate.Name = "colNextExecutionDate"
        Me.colNextExecutionDate.Width = 75
        Me.colNextExecutionDate.DefaultCellStyle.Format = "d"
        '
        'colDepreciationMethod
        '
        Me.colDepreciationMethod.DataPropertyName = "DepreciationMethod"
        Me.colDepreciationMethod.HeaderText = "Methode"
        Me.colDepreciationMethod.Name = "colDepreciationMethod"
        Me.colDepreciationMethod.Width = 90
        Me.colDepreciationMethod.ReadOnly = True
        '
        'colDepreciationValue
        '
        Me.colDepreciationValue.DataPropertyName = "DepreciationValue"
        Me.colDepreciationValue.HeaderText = "Betrag"
        Me.colDepreciationValue.Name = "colDepreciationValue"
        Me.colDepreciationValue.Width = 80
        Me.colDepreciationValue.DefaultCellStyle.Format = "#,##0.00"
        '
        'colAccountNr
        '
        Me.colAccountNr.DataPropertyName = "AccountNr"
        Me.colAccountNr.HeaderText = "Konto"
        Me.colAccountNr.Name = "colAccountNr"
        Me.colAccountNr.Width = 60
        '
        'colStateAsString
        '
        Me.colStateAsString.DataPropertyName = "StateAsString"
        Me.colStateAsString.HeaderText = "Aktiv"
        Me.colStateAsString.Name = "colStateAsString"
        Me.colStateAsString.Width = 40
        Me.colStateAsString.ReadOnly = True
        '
        'DepreciationPlansBindingSource
        '
        Me.DepreciationPlansBindingSource.DataSource = GetType(Ixtelix.Columna.Api.DepreciationPlan)
        '
        'ControlDepreciationPlans
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "ControlDepreciationPlans"
        Me.Size = New System.Drawing.Size(720, 536)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DepreciationPlansBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents colText As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStartDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEndDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNextExecutionDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDepreciationMethod As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDepreciationValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAccountNr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStateAsString As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DepreciationPlansBindingSource As System.Windows.Forms.BindingSource
End Class
