<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormManualMethodValues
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
		Me.FormStateSaver1 = New Ixtelix.Utilities.PositionSaver.FormStateSaver
		Me.ControlManualMethodValues1 = New Ixtelix.Columna.Api.UI.ControlManualMethodValues
		Me.SuspendLayout()
		'
		'FormStateSaver1
		'
		Me.FormStateSaver1.FormToSave = Me
		'
		'ControlManualMethodValues1
		'
		Me.ControlManualMethodValues1.Location = New System.Drawing.Point(12, 12)
		Me.ControlManualMethodValues1.Name = "ControlManualMethodValues1"
		Me.ControlManualMethodValues1.Size = New System.Drawing.Size(461, 552)
		Me.ControlManualMethodValues1.TabIndex = 0
		'
		'FormManualMethodValues
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(485, 576)
		Me.Controls.Add(Me.ControlManualMethodValues1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormManualMethodValues"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Abschreibungswerte"
		Me.ResumeLayout(False)

	End Sub
	Private WithEvents ControlManualMethodValues1 As Ixtelix.Columna.Api.UI.ControlManualMethodValues
    Private WithEvents FormStateSaver1 As Ixtelix.Utilities.PositionSaver.FormStateSaver

End Class
