<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormСustomFields
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ControlCustomFields1 = New Ixtelix.Columna.Api.UI.ControlCustomFields()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.FormStateSaver1 = New Ixtelix.Utilities.PositionSaver.FormStateSaver()
        Me.TxtLabelProvider1 = New Ixtelix.TextTranslation.Component.TxtLabelProvider()
        CType(Me.ControlCustomFields1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ControlCustomFields1
        '
        Me.ControlCustomFields1.App = Nothing
        Me.ControlCustomFields1.DataSource = GetType(Ixtelix.Columna.Api.CustomFields)
        Me.ControlCustomFields1.Location = New System.Drawing.Point(1, 0)
        Me.ControlCustomFields1.Name = "ControlCustomFields1"
        Me.ControlCustomFields1.ParentKey = Nothing
        Me.ControlCustomFields1.Size = New System.Drawing.Size(717, 509)
        Me.ControlCustomFields1.TabIndex = 0
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(624, 478)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Schliessen"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdClose, New Ixtelix.TextTranslation.Component.TxtLabelKey(213, 9))
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'FormStateSaver1
        '
        Me.FormStateSaver1.FormToSave = Me
        '
        'TxtLabelProvider1
        '
        Me.TxtLabelProvider1.ProductNumber = 25
        '
        'FormСustomFields
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(716, 508)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.ControlCustomFields1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormСustomFields"
        Me.Text = "Weitere Eingaben definieren für"
        Me.TxtLabelProvider1.SetTxtLabel1(Me, New Ixtelix.TextTranslation.Component.TxtLabelKey(213, 1))
        CType(Me.ControlCustomFields1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents ControlCustomFields1 As ControlCustomFields
    Friend WithEvents cmdClose As Button
    Private WithEvents FormStateSaver1 As Ixtelix.Utilities.PositionSaver.FormStateSaver
    Friend WithEvents TxtLabelProvider1 As TextTranslation.Component.TxtLabelProvider
End Class
