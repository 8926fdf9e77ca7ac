<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCustomFieldData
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
        Me.ControlСustomFieldData1 = New Ixtelix.Columna.Api.UI.ControlСustomFieldData()
        Me.FormStateSaver1 = New Ixtelix.Utilities.PositionSaver.FormStateSaver()
        Me.TxtLabelProvider1 = New Ixtelix.TextTranslation.Component.TxtLabelProvider()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ControlСustomFieldData1
        '
        Me.ControlСustomFieldData1.App = Nothing
        Me.ControlСustomFieldData1.CustomField = Nothing
        Me.ControlСustomFieldData1.CustomFieldsBindingSource = Nothing
        Me.ControlСustomFieldData1.Location = New System.Drawing.Point(1, 1)
        Me.ControlСustomFieldData1.Name = "ControlСustomFieldData1"
        Me.ControlСustomFieldData1.ParentKey = Nothing
        Me.ControlСustomFieldData1.Size = New System.Drawing.Size(461, 320)
        Me.ControlСustomFieldData1.TabIndex = 0
        '
        'FormStateSaver1
        '
        Me.FormStateSaver1.FormToSave = Me
        '
        'TxtLabelProvider1
        '
        Me.TxtLabelProvider1.ProductNumber = 25
        '
        'FormCustomFieldData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 319)
        Me.Controls.Add(Me.ControlСustomFieldData1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormCustomFieldData"
        Me.Text = "FormCustomFieldData"
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ControlСustomFieldData1 As ControlСustomFieldData
    Private WithEvents FormStateSaver1 As Ixtelix.Utilities.PositionSaver.FormStateSaver
    Friend WithEvents TxtLabelProvider1 As Ixtelix.TextTranslation.Component.TxtLabelProvider
End Class
