Imports Ixtelix.Utilities.PositionSaver

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGroupDetails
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
        Me.FormStateSaver1 = New Ixtelix.Utilities.PositionSaver.FormStateSaver()
        Me.ControlGroupDetails1 = New Ixtelix.Columna.Api.UI.ControlGroupDetails()
        Me.SuspendLayout()
        '
        'FormStateSaver1
        '
        Me.FormStateSaver1.FormToSave = Me
        '
        'ControlGroupDetails1
        '
        Me.ControlGroupDetails1.App = Nothing
        Me.ControlGroupDetails1.Location = New System.Drawing.Point(12, 12)
        Me.ControlGroupDetails1.Name = "ControlGroupDetails1"
        Me.ControlGroupDetails1.Size = New System.Drawing.Size(487, 586)
        Me.ControlGroupDetails1.TabIndex = 0
        '
        'FormGroupDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(509, 612)
        Me.Controls.Add(Me.ControlGroupDetails1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormGroupDetails"
        Me.Text = "FormGroupDetails"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ControlGroupDetails1 As ControlGroupDetails
    Private WithEvents FormStateSaver1 As FormStateSaver
End Class
