<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlCustomFields
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.OrderIndexDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TypeAsString = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InputLengthDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InputLower = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InputUpper = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InputRequiredDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ParentGroupName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IdDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateInputUpperLimitDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateInputLowerLimitDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InputLoverLimitDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KeyDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TypeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InputUpperLimitDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ReferenceDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ParentKeyDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CustomFieldsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.TxtLabelProvider1 = New Ixtelix.TextTranslation.Component.TxtLabelProvider()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomFieldsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AutoGenerateColumns = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.OrderIndexDataGridViewTextBoxColumn, Me.NameDataGridViewTextBoxColumn, Me.TypeAsString, Me.InputLengthDataGridViewTextBoxColumn, Me.InputLower, Me.InputUpper, Me.InputRequiredDataGridViewTextBoxColumn, Me.ParentGroupName, Me.IdDataGridViewTextBoxColumn, Me.DateInputUpperLimitDataGridViewTextBoxColumn, Me.DateInputLowerLimitDataGridViewTextBoxColumn, Me.InputLoverLimitDataGridViewTextBoxColumn, Me.KeyDataGridViewTextBoxColumn, Me.TypeDataGridViewTextBoxColumn, Me.InputUpperLimitDataGridViewTextBoxColumn, Me.ReferenceDataGridViewTextBoxColumn, Me.ParentKeyDataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.CustomFieldsBindingSource
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(714, 470)
        Me.DataGridView1.TabIndex = 0
        '
        'OrderIndexDataGridViewTextBoxColumn
        '
        Me.OrderIndexDataGridViewTextBoxColumn.DataPropertyName = "OrderIndex"
        Me.OrderIndexDataGridViewTextBoxColumn.HeaderText = "Index"
        Me.OrderIndexDataGridViewTextBoxColumn.Name = "OrderIndexDataGridViewTextBoxColumn"
        Me.OrderIndexDataGridViewTextBoxColumn.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.OrderIndexDataGridViewTextBoxColumn, New Ixtelix.TextTranslation.Component.TxtLabelKey(213, 12))
        '
        'NameDataGridViewTextBoxColumn
        '
        Me.NameDataGridViewTextBoxColumn.DataPropertyName = "Name"
        Me.NameDataGridViewTextBoxColumn.HeaderText = "Bezeichnung"
        Me.NameDataGridViewTextBoxColumn.Name = "NameDataGridViewTextBoxColumn"
        Me.NameDataGridViewTextBoxColumn.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.NameDataGridViewTextBoxColumn, New Ixtelix.TextTranslation.Component.TxtLabelKey(213, 2))
        '
        'TypeAsString
        '
        Me.TypeAsString.DataPropertyName = "TypeAsString"
        Me.TypeAsString.HeaderText = "Feldtyp"
        Me.TypeAsString.Name = "TypeAsString"
        Me.TypeAsString.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.TypeAsString, New Ixtelix.TextTranslation.Component.TxtLabelKey(213, 3))
        '
        'InputLengthDataGridViewTextBoxColumn
        '
        Me.InputLengthDataGridViewTextBoxColumn.DataPropertyName = "InputLength"
        Me.InputLengthDataGridViewTextBoxColumn.HeaderText = "Feldlänge"
        Me.InputLengthDataGridViewTextBoxColumn.Name = "InputLengthDataGridViewTextBoxColumn"
        Me.InputLengthDataGridViewTextBoxColumn.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.InputLengthDataGridViewTextBoxColumn, New Ixtelix.TextTranslation.Component.TxtLabelKey(213, 4))
        '
        'InputLower
        '
        Me.InputLower.DataPropertyName = "InputLower"
        Me.InputLower.HeaderText = "Untergrenze"
        Me.InputLower.Name = "InputLower"
        Me.InputLower.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.InputLower, New Ixtelix.TextTranslation.Component.TxtLabelKey(213, 10))
        '
        'InputUpper
        '
        Me.InputUpper.DataPropertyName = "InputUpper"
        Me.InputUpper.HeaderText = "Obergrenze"
        Me.InputUpper.Name = "InputUpper"
        Me.InputUpper.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.InputUpper, New Ixtelix.TextTranslation.Component.TxtLabelKey(213, 11))
        '
        'InputRequiredDataGridViewTextBoxColumn
        '
        Me.InputRequiredDataGridViewTextBoxColumn.DataPropertyName = "InputRequired"
        Me.InputRequiredDataGridViewTextBoxColumn.HeaderText = "Eingabe oblig."
        Me.InputRequiredDataGridViewTextBoxColumn.Name = "InputRequiredDataGridViewTextBoxColumn"
        Me.InputRequiredDataGridViewTextBoxColumn.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.InputRequiredDataGridViewTextBoxColumn, New Ixtelix.TextTranslation.Component.TxtLabelKey(213, 5))
        '
        'ParentGroupName
        '
        Me.ParentGroupName.DataPropertyName = "ParentGroupName"
        Me.ParentGroupName.HeaderText = "Erstellungsort"
        Me.ParentGroupName.Name = "ParentGroupName"
        Me.ParentGroupName.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.ParentGroupName, New Ixtelix.TextTranslation.Component.TxtLabelKey(213, 13))
        '
        'IdDataGridViewTextBoxColumn
        '
        Me.IdDataGridViewTextBoxColumn.DataPropertyName = "Id"
        Me.IdDataGridViewTextBoxColumn.HeaderText = "Id"
        Me.IdDataGridViewTextBoxColumn.Name = "IdDataGridViewTextBoxColumn"
        Me.IdDataGridViewTextBoxColumn.ReadOnly = True
        Me.IdDataGridViewTextBoxColumn.Visible = False
        '
        'DateInputUpperLimitDataGridViewTextBoxColumn
        '
        Me.DateInputUpperLimitDataGridViewTextBoxColumn.DataPropertyName = "DateInputUpperLimit"
        Me.DateInputUpperLimitDataGridViewTextBoxColumn.HeaderText = "DateInputUpperLimit"
        Me.DateInputUpperLimitDataGridViewTextBoxColumn.Name = "DateInputUpperLimitDataGridViewTextBoxColumn"
        Me.DateInputUpperLimitDataGridViewTextBoxColumn.ReadOnly = True
        Me.DateInputUpperLimitDataGridViewTextBoxColumn.Visible = False
        '
        'DateInputLowerLimitDataGridViewTextBoxColumn
        '
        Me.DateInputLowerLimitDataGridViewTextBoxColumn.DataPropertyName = "DateInputLowerLimit"
        Me.DateInputLowerLimitDataGridViewTextBoxColumn.HeaderText = "DateInputLowerLimit"
        Me.DateInputLowerLimitDataGridViewTextBoxColumn.Name = "DateInputLowerLimitDataGridViewTextBoxColumn"
        Me.DateInputLowerLimitDataGridViewTextBoxColumn.ReadOnly = True
        Me.DateInputLowerLimitDataGridViewTextBoxColumn.Visible = False
        '
        'InputLoverLimitDataGridViewTextBoxColumn
        '
        Me.InputLoverLimitDataGridViewTextBoxColumn.DataPropertyName = "InputLoverLimit"
        Me.InputLoverLimitDataGridViewTextBoxColumn.HeaderText = "InputLoverLimit"
        Me.InputLoverLimitDataGridViewTextBoxColumn.Name = "InputLoverLimitDataGridViewTextBoxColumn"
        Me.InputLoverLimitDataGridViewTextBoxColumn.ReadOnly = True
        Me.InputLoverLimitDataGridViewTextBoxColumn.Visible = False
        '
        'KeyDataGridViewTextBoxColumn
        '
        Me.KeyDataGridViewTextBoxColumn.DataPropertyName = "Key"
        Me.KeyDataGridViewTextBoxColumn.HeaderText = "Key"
        Me.KeyDataGridViewTextBoxColumn.Name = "KeyDataGridViewTextBoxColumn"
        Me.KeyDataGridViewTextBoxColumn.ReadOnly = True
        Me.KeyDataGridViewTextBoxColumn.Visible = False
        '
        'TypeDataGridViewTextBoxColumn
        '
        Me.TypeDataGridViewTextBoxColumn.DataPropertyName = "Type"
        Me.TypeDataGridViewTextBoxColumn.HeaderText = "Type"
        Me.TypeDataGridViewTextBoxColumn.Name = "TypeDataGridViewTextBoxColumn"
        Me.TypeDataGridViewTextBoxColumn.ReadOnly = True
        Me.TypeDataGridViewTextBoxColumn.Visible = False
        '
        'InputUpperLimitDataGridViewTextBoxColumn
        '
        Me.InputUpperLimitDataGridViewTextBoxColumn.DataPropertyName = "InputUpperLimit"
        Me.InputUpperLimitDataGridViewTextBoxColumn.HeaderText = "InputUpperLimit"
        Me.InputUpperLimitDataGridViewTextBoxColumn.Name = "InputUpperLimitDataGridViewTextBoxColumn"
        Me.InputUpperLimitDataGridViewTextBoxColumn.ReadOnly = True
        Me.InputUpperLimitDataGridViewTextBoxColumn.Visible = False
        '
        'ReferenceDataGridViewTextBoxColumn
        '
        Me.ReferenceDataGridViewTextBoxColumn.DataPropertyName = "Reference"
        Me.ReferenceDataGridViewTextBoxColumn.HeaderText = "Reference"
        Me.ReferenceDataGridViewTextBoxColumn.Name = "ReferenceDataGridViewTextBoxColumn"
        Me.ReferenceDataGridViewTextBoxColumn.ReadOnly = True
        Me.ReferenceDataGridViewTextBoxColumn.Visible = False
        '
        'ParentKeyDataGridViewTextBoxColumn
        '
        Me.ParentKeyDataGridViewTextBoxColumn.DataPropertyName = "ParentKey"
        Me.ParentKeyDataGridViewTextBoxColumn.HeaderText = "ParentKey"
        Me.ParentKeyDataGridViewTextBoxColumn.Name = "ParentKeyDataGridViewTextBoxColumn"
        Me.ParentKeyDataGridViewTextBoxColumn.ReadOnly = True
        Me.ParentKeyDataGridViewTextBoxColumn.Visible = False
        '
        'CustomFieldsBindingSource
        '
        Me.CustomFieldsBindingSource.DataSource = GetType(Ixtelix.Columna.Api.CustomFields)
        '
        'cmdNew
        '
        Me.cmdNew.Location = New System.Drawing.Point(12, 476)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(75, 23)
        Me.cmdNew.TabIndex = 1
        Me.cmdNew.Text = "Hinzufügen"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdNew, New Ixtelix.TextTranslation.Component.TxtLabelKey(213, 6))
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'cmdEdit
        '
        Me.cmdEdit.Location = New System.Drawing.Point(107, 476)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(75, 23)
        Me.cmdEdit.TabIndex = 2
        Me.cmdEdit.Text = "Aendern"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdEdit, New Ixtelix.TextTranslation.Component.TxtLabelKey(213, 7))
        Me.cmdEdit.UseVisualStyleBackColor = True
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(204, 476)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(75, 23)
        Me.cmdRemove.TabIndex = 3
        Me.cmdRemove.Text = "Löschen"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdRemove, New Ixtelix.TextTranslation.Component.TxtLabelKey(213, 8))
        Me.cmdRemove.UseVisualStyleBackColor = True
        '
        'TxtLabelProvider1
        '
        Me.TxtLabelProvider1.ProductNumber = 25
        '
        'ControlCustomFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmdRemove)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "ControlCustomFields"
        Me.Size = New System.Drawing.Size(717, 509)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomFieldsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents CustomFieldsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents OrderIndexDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TypeAsString As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InputLengthDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InputLower As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InputUpper As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InputRequiredDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ParentGroupName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IdDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateInputUpperLimitDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DateInputLowerLimitDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InputLoverLimitDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KeyDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TypeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InputUpperLimitDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ReferenceDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ParentKeyDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtLabelProvider1 As Ixtelix.TextTranslation.Component.TxtLabelProvider

End Class
