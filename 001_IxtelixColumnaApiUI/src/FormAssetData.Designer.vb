<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAssetData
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
        Me.ControlAssetData1 = New Ixtelix.Columna.Api.UI.ControlAssetData()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.TxtLabelProvider1 = New Ixtelix.TextTranslation.Component.TxtLabelProvider()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ControlAssetData1
        '
        Me.ControlAssetData1.App = Nothing
        Me.ControlAssetData1.Location = New System.Drawing.Point(2, 9)
        Me.ControlAssetData1.Name = "ControlAssetData1"
        Me.ControlAssetData1.Size = New System.Drawing.Size(658, 573)
        Me.ControlAssetData1.TabIndex = 0
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(576, 588)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Schliessen"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdClose, New Ixtelix.TextTranslation.Component.TxtLabelKey(55, 2))
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'TxtLabelProvider1
        '
        Me.TxtLabelProvider1.ProductNumber = 25
        '
        'FormAssetData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(663, 615)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.ControlAssetData1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormAssetData"
        Me.Text = "Anlage"
        Me.TxtLabelProvider1.SetTxtLabel1(Me, New Ixtelix.TextTranslation.Component.TxtLabelKey(55, 1))
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ControlAssetData1 As Ixtelix.Columna.Api.UI.ControlAssetData
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents TxtLabelProvider1 As Ixtelix.TextTranslation.Component.TxtLabelProvider
End Class
