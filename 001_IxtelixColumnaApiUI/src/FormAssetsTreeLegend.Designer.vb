<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAssetsTreeLegend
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
        Me.ControlAssetsTreeLegend1 = New Ixtelix.Columna.Api.UI.ControlAssetsTreeLegend()
        Me.FormStateSaver1 = New Ixtelix.Utilities.PositionSaver.FormStateSaver()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.TxtLabelProvider1 = New Ixtelix.TextTranslation.Component.TxtLabelProvider()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ControlAssetsTreeLegend1
        '
        Me.ControlAssetsTreeLegend1.AutoSize = True
        Me.ControlAssetsTreeLegend1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ControlAssetsTreeLegend1.Location = New System.Drawing.Point(0, 1)
        Me.ControlAssetsTreeLegend1.Name = "ControlAssetsTreeLegend1"
        Me.ControlAssetsTreeLegend1.Size = New System.Drawing.Size(252, 329)
        Me.ControlAssetsTreeLegend1.TabIndex = 0
        '
        'FormStateSaver1
        '
        Me.FormStateSaver1.FormToSave = Me
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(12, 336)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 1
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'TxtLabelProvider1
        '
        Me.TxtLabelProvider1.ProductNumber = 25
        '
        'FormAssetsTreeLegend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(373, 369)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.ControlAssetsTreeLegend1)
        Me.MaximumSize = New System.Drawing.Size(389, 408)
        Me.MinimumSize = New System.Drawing.Size(389, 408)
        Me.Name = "FormAssetsTreeLegend"
        Me.Text = "Legende"
        Me.TxtLabelProvider1.SetTxtLabel1(Me, New Ixtelix.TextTranslation.Component.TxtLabelKey(91, 6))
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ControlAssetsTreeLegend1 As Ixtelix.Columna.Api.UI.ControlAssetsTreeLegend
    Private WithEvents FormStateSaver1 As Ixtelix.Utilities.PositionSaver.FormStateSaver
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents TxtLabelProvider1 As Ixtelix.TextTranslation.Component.TxtLabelProvider
End Class
