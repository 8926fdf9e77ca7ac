<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDepreciationPlans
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
        Me.ControlDepreciationPlans1 = New Ixtelix.Columna.Api.UI.ControlDepreciationPlans()
        Me.FormStateSaver1 = New Ixtelix.Utilities.PositionSaver.FormStateSaver()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.TxtLabelProvider1 = New Ixtelix.TextTranslation.Component.TxtLabelProvider()
        CType(Me.ControlDepreciationPlans1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ControlDepreciationPlans1
        '
        Me.ControlDepreciationPlans1.DataSource = GetType(Global.Ixtelix.Columna.Api.DepreciationPlans)
        Me.ControlDepreciationPlans1.Location = New System.Drawing.Point(0, -1)
        Me.ControlDepreciationPlans1.Name = "ControlDepreciationPlans1"
        Me.ControlDepreciationPlans1.Size = New System.Drawing.Size(720, 536)
        Me.ControlDepreciationPlans1.TabIndex = 0
        Me.ControlDepreciationPlans1.Type = Nothing
        '
        'FormStateSaver1
        '
        Me.FormStateSaver1.FormToSave = Me
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(625, 465)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Schliessen"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdClose, New Ixtelix.TextTranslation.Component.TxtLabelKey(33, 16))
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'TxtLabelProvider1
        '
        Me.TxtLabelProvider1.ProductNumber = 25
        '
        'FormDepreciationPlans
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(712, 500)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.ControlDepreciationPlans1)
        Me.Name = "FormDepreciationPlans"
        Me.Text = "Abschreibungs- und Meldungsplanung"
        Me.TxtLabelProvider1.SetTxtLabel1(Me, New Ixtelix.TextTranslation.Component.TxtLabelKey(33, 11))
        CType(Me.ControlDepreciationPlans1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ControlDepreciationPlans1 As ControlDepreciationPlans
    Private WithEvents FormStateSaver1 As Ixtelix.Utilities.PositionSaver.FormStateSaver
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents TxtLabelProvider1 As Ixtelix.TextTranslation.Component.TxtLabelProvider
End Class
