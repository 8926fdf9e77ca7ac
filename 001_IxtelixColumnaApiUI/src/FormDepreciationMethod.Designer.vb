<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDepreciationMethod
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.FormStateSaver1 = New Ixtelix.Utilities.PositionSaver.FormStateSaver
        Me.ControlDepreciationMethod1 = New ControlDepreciationMethod
        Me.SuspendLayout()
        '
        'FormStateSaver1
        '
        Me.FormStateSaver1.FormToSave = Me
        '
        'ControlDepreciationMethod1
        '
        Me.ControlDepreciationMethod1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlDepreciationMethod1.Location = New System.Drawing.Point(0, 0)
        Me.ControlDepreciationMethod1.Name = "ControlDepreciationMethod1"
        Me.ControlDepreciationMethod1.Size = New System.Drawing.Size(319, 585)
        Me.ControlDepreciationMethod1.TabIndex = 0
        '
        'FormDepreciationMethod
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(319, 585)
        Me.Controls.Add(Me.ControlDepreciationMethod1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormDepreciationMethod"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Abschreibungsmethoden"
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents ControlDepreciationMethod1 As ControlDepreciationMethod
    Private WithEvents FormStateSaver1 As Ixtelix.Utilities.PositionSaver.FormStateSaver
End Class
