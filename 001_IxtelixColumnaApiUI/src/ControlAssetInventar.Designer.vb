<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlAssetInventar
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
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.GroupBox9.SuspendLayout
        CType(Me.DataGridView4,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.DataGridView4)
        Me.GroupBox9.Location = New System.Drawing.Point(10, 9)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(599, 490)
        Me.GroupBox9.TabIndex = 1
        Me.GroupBox9.TabStop = false
        Me.GroupBox9.Text = "Zusätzliche Inventardaten"
        '
        'DataGridView4
        '
        Me.DataGridView4.AllowUserToAddRows = false
        Me.DataGridView4.AllowUserToDeleteRows = false
        Me.DataGridView4.AllowUserToOrderColumns = true
        Me.DataGridView4.AllowUserToResizeRows = false
        Me.DataGridView4.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Location = New System.Drawing.Point(17, 23)
        Me.DataGridView4.MultiSelect = false
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.Size = New System.Drawing.Size(565, 450)
        Me.DataGridView4.TabIndex = 0
        '
        'ControlAssetInventar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox9)
        Me.Name = "ControlAssetInventar"
        Me.Size = New System.Drawing.Size(616, 558)
        Me.GroupBox9.ResumeLayout(false)
        CType(Me.DataGridView4,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView
End Class
