<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlAssetsTreeLegend
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblNone = New System.Windows.Forms.Label()
        Me.lblDepreciation = New System.Windows.Forms.Label()
        Me.lblNotification = New System.Windows.Forms.Label()
        Me.lblDiscarded = New System.Windows.Forms.Label()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblNone
        '
        Me.lblNone.AutoSize = True
        Me.lblNone.Location = New System.Drawing.Point(12, 12)
        Me.lblNone.Name = "lblNone"
        Me.lblNone.TabIndex = 0
        Me.lblNone.Text = "Anlage ohne Planung"
        '
        'lblDepreciation
        '
        Me.lblDepreciation.AutoSize = True
        Me.lblDepreciation.Location = New System.Drawing.Point(12, 37)
        Me.lblDepreciation.Name = "lblDepreciation"
        Me.lblDepreciation.TabIndex = 1
        Me.lblDepreciation.Text = "Anlage mit Abschreibungsplanung"
        '
        'lblNotification
        '
        Me.lblNotification.AutoSize = True
        Me.lblNotification.Location = New System.Drawing.Point(12, 62)
        Me.lblNotification.Name = "lblNotification"
        Me.lblNotification.TabIndex = 2
        Me.lblNotification.Text = "Anlage nur mit Meldungsplanung"
        '
        'lblDiscarded
        '
        Me.lblDiscarded.AutoSize = True
        Me.lblDiscarded.Location = New System.Drawing.Point(12, 87)
        Me.lblDiscarded.Name = "lblDiscarded"
        Me.lblDiscarded.TabIndex = 3
        Me.lblDiscarded.Text = "Ausgeschiedene Anlage"
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Font = New System.Drawing.Font(Me.Font, System.Drawing.FontStyle.Bold)
        Me.lblGroup.Location = New System.Drawing.Point(12, 112)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.TabIndex = 4
        Me.lblGroup.Text = "Gruppe, Untergruppe"
        '
        'ControlAssetsTreeLegend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblNone)
        Me.Controls.Add(Me.lblDepreciation)
        Me.Controls.Add(Me.lblNotification)
        Me.Controls.Add(Me.lblDiscarded)
        Me.Controls.Add(Me.lblGroup)
        Me.Name = "ControlAssetsTreeLegend"
        Me.Size = New System.Drawing.Size(252, 137)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNone As System.Windows.Forms.Label
    Friend WithEvents lblDepreciation As System.Windows.Forms.Label
    Friend WithEvents lblNotification As System.Windows.Forms.Label
    Friend WithEvents lblDiscarded As System.Windows.Forms.Label
    Friend WithEvents lblGroup As System.Windows.Forms.Label
End Class
