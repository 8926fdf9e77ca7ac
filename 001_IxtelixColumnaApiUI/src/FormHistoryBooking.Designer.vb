<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormHistoryBooking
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
        Me.cmdClose = New System.Windows.Forms.Button
        Me.FormStateSaver1 = New Ixtelix.Utilities.PositionSaver.FormStateSaver
        Me.ControlHistoryBooking1 = New Ixtelix.Columna.Api.UI.ControlHistoryBooking
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(354, 309)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'FormStateSaver1
        '
        Me.FormStateSaver1.FormToSave = Me
        '
        'ControlHistoryBooking1
        '
        Me.ControlHistoryBooking1.AnbuHistBooking = Nothing
        Me.ControlHistoryBooking1.App = Nothing
        Me.ControlHistoryBooking1.Asset = Nothing
        Me.ControlHistoryBooking1.BebuHistBooking = Nothing
        Me.ControlHistoryBooking1.FibuHistBooking = Nothing
        Me.ControlHistoryBooking1.Location = New System.Drawing.Point(5, 12)
        Me.ControlHistoryBooking1.Name = "ControlHistoryBooking1"
        Me.ControlHistoryBooking1.Size = New System.Drawing.Size(438, 350)
        Me.ControlHistoryBooking1.TabIndex = 0
        '
        'FormHistoryBooking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(455, 364)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.ControlHistoryBooking1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormHistoryBooking"
        Me.Text = "FormHistoryBooking"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ControlHistoryBooking1 As ControlHistoryBooking
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents FormStateSaver1 As Ixtelix.Utilities.PositionSaver.FormStateSaver
End Class
