<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Settings
    Inherits System.Windows.Forms.UserControl

    'UserControl esimplementa Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.cbxPrintLabels = New System.Windows.Forms.CheckBox()
        Me.cboPrinters = New System.Windows.Forms.ComboBox()
        Me.rbPortrait = New System.Windows.Forms.RadioButton()
        Me.rbLandscape = New System.Windows.Forms.RadioButton()
        Me.txtSQLStatement = New System.Windows.Forms.TextBox()
        Me.cmdGenerateStandardSQL = New System.Windows.Forms.Button()
        Me.cmdTestSQL = New System.Windows.Forms.Button()
        Me.gbSettings = New System.Windows.Forms.GroupBox()
        Me.nudDistanceFromLeftBorder = New System.Windows.Forms.NumericUpDown()
        Me.cbxEditSQLStatement = New System.Windows.Forms.CheckBox()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.cboFontSize = New System.Windows.Forms.ComboBox()
        Me.cboFont = New System.Windows.Forms.ComboBox()
        Me.lblLabelPrinter = New System.Windows.Forms.Label()
        Me.lblFont = New System.Windows.Forms.Label()
        Me.nudNumberOfPrints = New System.Windows.Forms.NumericUpDown()
        Me.lblNumberOfPrints = New System.Windows.Forms.Label()
        Me.lblDistanceFromLeftBorder = New System.Windows.Forms.Label()
        Me.gbSettings.SuspendLayout()
        CType(Me.nudDistanceFromLeftBorder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudNumberOfPrints, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxPrintLabels
        '
        Me.cbxPrintLabels.AutoSize = True
        Me.cbxPrintLabels.Location = New System.Drawing.Point(3, 3)
        Me.cbxPrintLabels.Name = "cbxPrintLabels"
        Me.cbxPrintLabels.Size = New System.Drawing.Size(135, 17)
        Me.cbxPrintLabels.TabIndex = 1
        Me.cbxPrintLabels.Text = "Etikettenausgabe aktiv"
        Me.cbxPrintLabels.UseVisualStyleBackColor = True
        '
        'cboPrinters
        '
        Me.cboPrinters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrinters.Enabled = False
        Me.cboPrinters.FormattingEnabled = True
        Me.cboPrinters.Location = New System.Drawing.Point(9, 33)
        Me.cboPrinters.Name = "cboPrinters"
        Me.cboPrinters.Size = New System.Drawing.Size(203, 21)
        Me.cboPrinters.TabIndex = 2
        '
        'rbPortrait
        '
        Me.rbPortrait.AutoSize = True
        Me.rbPortrait.Checked = True
        Me.rbPortrait.Enabled = False
        Me.rbPortrait.Location = New System.Drawing.Point(9, 60)
        Me.rbPortrait.Name = "rbPortrait"
        Me.rbPortrait.Size = New System.Drawing.Size(80, 17)
        Me.rbPortrait.TabIndex = 3
        Me.rbPortrait.TabStop = True
        Me.rbPortrait.Text = "Hochformat"
        Me.rbPortrait.UseVisualStyleBackColor = True
        '
        'rbLandscape
        '
        Me.rbLandscape.AutoSize = True
        Me.rbLandscape.Enabled = False
        Me.rbLandscape.Location = New System.Drawing.Point(132, 60)
        Me.rbLandscape.Name = "rbLandscape"
        Me.rbLandscape.Size = New System.Drawing.Size(77, 17)
        Me.rbLandscape.TabIndex = 4
        Me.rbLandscape.Text = "Querformat"
        Me.rbLandscape.UseVisualStyleBackColor = True
        '
        'txtSQLStatement
        '
        Me.txtSQLStatement.AcceptsReturn = True
        Me.txtSQLStatement.AcceptsTab = True
        Me.txtSQLStatement.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtSQLStatement.Enabled = False
        Me.txtSQLStatement.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLStatement.Location = New System.Drawing.Point(233, 34)
        Me.txtSQLStatement.Multiline = True
        Me.txtSQLStatement.Name = "txtSQLStatement"
        Me.txtSQLStatement.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSQLStatement.Size = New System.Drawing.Size(332, 158)
        Me.txtSQLStatement.TabIndex = 10
        Me.txtSQLStatement.WordWrap = False
        '
        'cmdGenerateStandardSQL
        '
        Me.cmdGenerateStandardSQL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGenerateStandardSQL.Enabled = False
        Me.cmdGenerateStandardSQL.Location = New System.Drawing.Point(233, 198)
        Me.cmdGenerateStandardSQL.Name = "cmdGenerateStandardSQL"
        Me.cmdGenerateStandardSQL.Size = New System.Drawing.Size(203, 23)
        Me.cmdGenerateStandardSQL.TabIndex = 11
        Me.cmdGenerateStandardSQL.Text = "Standard SQL-Formel generieren"
        Me.cmdGenerateStandardSQL.UseVisualStyleBackColor = True
        '
        'cmdTestSQL
        '
        Me.cmdTestSQL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdTestSQL.Enabled = False
        Me.cmdTestSQL.Location = New System.Drawing.Point(442, 198)
        Me.cmdTestSQL.Name = "cmdTestSQL"
        Me.cmdTestSQL.Size = New System.Drawing.Size(125, 23)
        Me.cmdTestSQL.TabIndex = 12
        Me.cmdTestSQL.Text = "SQL-Formel testen"
        Me.cmdTestSQL.UseVisualStyleBackColor = True
        '
        'gbSettings
        '
        Me.gbSettings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbSettings.Controls.Add(Me.nudDistanceFromLeftBorder)
        Me.gbSettings.Controls.Add(Me.cbxEditSQLStatement)
        Me.gbSettings.Controls.Add(Me.lblFontSize)
        Me.gbSettings.Controls.Add(Me.cboFontSize)
        Me.gbSettings.Controls.Add(Me.cboFont)
        Me.gbSettings.Controls.Add(Me.lblLabelPrinter)
        Me.gbSettings.Controls.Add(Me.lblFont)
        Me.gbSettings.Controls.Add(Me.cmdTestSQL)
        Me.gbSettings.Controls.Add(Me.nudNumberOfPrints)
        Me.gbSettings.Controls.Add(Me.cmdGenerateStandardSQL)
        Me.gbSettings.Controls.Add(Me.lblNumberOfPrints)
        Me.gbSettings.Controls.Add(Me.txtSQLStatement)
        Me.gbSettings.Controls.Add(Me.lblDistanceFromLeftBorder)
        Me.gbSettings.Controls.Add(Me.cboPrinters)
        Me.gbSettings.Controls.Add(Me.rbPortrait)
        Me.gbSettings.Controls.Add(Me.rbLandscape)
        Me.gbSettings.Location = New System.Drawing.Point(3, 26)
        Me.gbSettings.Name = "gbSettings"
        Me.gbSettings.Size = New System.Drawing.Size(571, 227)
        Me.gbSettings.TabIndex = 0
        Me.gbSettings.TabStop = False
        Me.gbSettings.Text = "Einstellungen"
        '
        'nudDistanceFromLeftBorder
        '
        Me.nudDistanceFromLeftBorder.DecimalPlaces = 1
        Me.nudDistanceFromLeftBorder.Enabled = False
        Me.nudDistanceFromLeftBorder.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudDistanceFromLeftBorder.Location = New System.Drawing.Point(172, 145)
        Me.nudDistanceFromLeftBorder.Name = "nudDistanceFromLeftBorder"
        Me.nudDistanceFromLeftBorder.Size = New System.Drawing.Size(40, 20)
        Me.nudDistanceFromLeftBorder.TabIndex = 7
        '
        'cbxEditSQLStatement
        '
        Me.cbxEditSQLStatement.AutoSize = True
        Me.cbxEditSQLStatement.Location = New System.Drawing.Point(233, 12)
        Me.cbxEditSQLStatement.Name = "cbxEditSQLStatement"
        Me.cbxEditSQLStatement.Size = New System.Drawing.Size(167, 17)
        Me.cbxEditSQLStatement.TabIndex = 9
        Me.cbxEditSQLStatement.Text = "SQL-Selekt-Formel bearbeiten"
        Me.cbxEditSQLStatement.UseVisualStyleBackColor = True
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Location = New System.Drawing.Point(154, 90)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(58, 13)
        Me.lblFontSize.TabIndex = 15
        Me.lblFontSize.Text = "Schriftgrad"
        '
        'cboFontSize
        '
        Me.cboFontSize.FormattingEnabled = True
        Me.cboFontSize.Items.AddRange(New Object() {"8", "9", "10", "11", "12", "14"})
        Me.cboFontSize.Location = New System.Drawing.Point(157, 108)
        Me.cboFontSize.MaxLength = 4
        Me.cboFontSize.Name = "cboFontSize"
        Me.cboFontSize.Size = New System.Drawing.Size(55, 21)
        Me.cboFontSize.TabIndex = 6
        '
        'cboFont
        '
        Me.cboFont.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cboFont.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFont.FormattingEnabled = True
        Me.cboFont.Location = New System.Drawing.Point(9, 108)
        Me.cboFont.Name = "cboFont"
        Me.cboFont.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFont.Size = New System.Drawing.Size(142, 21)
        Me.cboFont.TabIndex = 5
        '
        'lblLabelPrinter
        '
        Me.lblLabelPrinter.AutoSize = True
        Me.lblLabelPrinter.Location = New System.Drawing.Point(6, 16)
        Me.lblLabelPrinter.Name = "lblLabelPrinter"
        Me.lblLabelPrinter.Size = New System.Drawing.Size(85, 13)
        Me.lblLabelPrinter.TabIndex = 0
        Me.lblLabelPrinter.Text = "Etikettendrucker"
        '
        'lblFont
        '
        Me.lblFont.AutoSize = True
        Me.lblFont.Location = New System.Drawing.Point(6, 90)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(49, 13)
        Me.lblFont.TabIndex = 0
        Me.lblFont.Text = "Schriftart"
        '
        'nudNumberOfPrints
        '
        Me.nudNumberOfPrints.Enabled = False
        Me.nudNumberOfPrints.Location = New System.Drawing.Point(172, 172)
        Me.nudNumberOfPrints.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNumberOfPrints.Name = "nudNumberOfPrints"
        Me.nudNumberOfPrints.Size = New System.Drawing.Size(40, 20)
        Me.nudNumberOfPrints.TabIndex = 8
        Me.nudNumberOfPrints.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblNumberOfPrints
        '
        Me.lblNumberOfPrints.AutoSize = True
        Me.lblNumberOfPrints.Location = New System.Drawing.Point(6, 174)
        Me.lblNumberOfPrints.Name = "lblNumberOfPrints"
        Me.lblNumberOfPrints.Size = New System.Drawing.Size(155, 13)
        Me.lblNumberOfPrints.TabIndex = 0
        Me.lblNumberOfPrints.Text = "Anzahl zu druckende Etiketten:"
        '
        'lblDistanceFromLeftBorder
        '
        Me.lblDistanceFromLeftBorder.AutoSize = True
        Me.lblDistanceFromLeftBorder.Location = New System.Drawing.Point(6, 147)
        Me.lblDistanceFromLeftBorder.Name = "lblDistanceFromLeftBorder"
        Me.lblDistanceFromLeftBorder.Size = New System.Drawing.Size(155, 13)
        Me.lblDistanceFromLeftBorder.TabIndex = 0
        Me.lblDistanceFromLeftBorder.Text = "Abstand vom linken Rand (cm):"
        '
        'Settings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.cbxPrintLabels)
        Me.Controls.Add(Me.gbSettings)
        Me.MinimumSize = New System.Drawing.Size(577, 256)
        Me.Name = "Settings"
        Me.Size = New System.Drawing.Size(577, 256)
        Me.gbSettings.ResumeLayout(False)
        Me.gbSettings.PerformLayout()
        CType(Me.nudDistanceFromLeftBorder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNumberOfPrints, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbxPrintLabels As System.Windows.Forms.CheckBox
    Friend WithEvents cboPrinters As System.Windows.Forms.ComboBox
    Friend WithEvents rbPortrait As System.Windows.Forms.RadioButton
    Friend WithEvents rbLandscape As System.Windows.Forms.RadioButton
    Friend WithEvents txtSQLStatement As System.Windows.Forms.TextBox
    Friend WithEvents cmdGenerateStandardSQL As System.Windows.Forms.Button
    Friend WithEvents cmdTestSQL As System.Windows.Forms.Button
    Friend WithEvents gbSettings As System.Windows.Forms.GroupBox
    Friend WithEvents nudNumberOfPrints As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblNumberOfPrints As System.Windows.Forms.Label
    Friend WithEvents lblFont As System.Windows.Forms.Label
    Friend WithEvents lblLabelPrinter As System.Windows.Forms.Label
    Friend WithEvents lblDistanceFromLeftBorder As System.Windows.Forms.Label
    Friend WithEvents cboFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents cboFont As System.Windows.Forms.ComboBox
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents cbxEditSQLStatement As System.Windows.Forms.CheckBox
    Friend WithEvents nudDistanceFromLeftBorder As System.Windows.Forms.NumericUpDown

End Class
