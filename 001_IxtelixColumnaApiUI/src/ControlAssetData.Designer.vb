<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlAssetData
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabOverview = New System.Windows.Forms.TabPage()
        Me.TabInventar = New System.Windows.Forms.TabPage()
        Me.TabDescription = New System.Windows.Forms.TabPage()
        Me.TabBookings = New System.Windows.Forms.TabPage()
        Me.ControlAssetOverview1 = New Ixtelix.Columna.Api.UI.ControlAssetOverview()
        Me.ControlAssetInventar1 = New Ixtelix.Columna.Api.UI.ControlAssetInventar()
        Me.ControlAssetDescription1 = New Ixtelix.Columna.Api.UI.ControlAssetDescription()
        Me.ControlBookingsOverview1 = New Ixtelix.Columna.Api.UI.ControlBookingsOverview()
        CType(Me.ControlBookingsOverview1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabOverview)
        Me.TabControl1.Controls.Add(Me.TabInventar)
        Me.TabControl1.Controls.Add(Me.TabDescription)
        Me.TabControl1.Controls.Add(Me.TabBookings)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(658, 573)
        Me.TabControl1.TabIndex = 0
        '
        'TabOverview
        '
        Me.TabOverview.Controls.Add(Me.ControlAssetOverview1)
        Me.TabOverview.Name = "TabOverview"
        Me.TabOverview.TabIndex = 0
        Me.TabOverview.Text = "Übersicht"
        '
        'TabInventar
        '
        Me.TabInventar.Controls.Add(Me.ControlAssetInventar1)
        Me.TabInventar.Name = "TabInventar"
        Me.TabInventar.TabIndex = 1
        Me.TabInventar.Text = "Inventardaten"
        '
        'TabDescription
        '
        Me.TabDescription.Controls.Add(Me.ControlAssetDescription1)
        Me.TabDescription.Name = "TabDescription"
        Me.TabDescription.TabIndex = 2
        Me.TabDescription.Text = "Beschreibung"
        '
        'TabBookings
        '
        Me.TabBookings.Controls.Add(Me.ControlBookingsOverview1)
        Me.TabBookings.Name = "TabBookings"
        Me.TabBookings.TabIndex = 3
        Me.TabBookings.Text = "Buchungen"
        '
        'ControlAssetOverview1
        '
        Me.ControlAssetOverview1.Location = New System.Drawing.Point(3, 3)
        Me.ControlAssetOverview1.Name = "ControlAssetOverview1"
        Me.ControlAssetOverview1.TabIndex = 0
        '
        'ControlAssetInventar1
        '
        Me.ControlAssetInventar1.Location = New System.Drawing.Point(3, 3)
        Me.ControlAssetInventar1.Name = "ControlAssetInventar1"
        Me.ControlAssetInventar1.TabIndex = 0
        '
        'ControlAssetDescription1
        '
        Me.ControlAssetDescription1.Location = New System.Drawing.Point(3, 3)
        Me.ControlAssetDescription1.Name = "ControlAssetDescription1"
        Me.ControlAssetDescription1.TabIndex = 0
        '
        'ControlBookingsOverview1
        '
        Me.ControlBookingsOverview1.Location = New System.Drawing.Point(3, 3)
        Me.ControlBookingsOverview1.Name = "ControlBookingsOverview1"
        Me.ControlBookingsOverview1.TabIndex = 0
        '
        'ControlAssetData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "ControlAssetData"
        Me.Size = New System.Drawing.Size(658, 573)
        CType(Me.ControlBookingsOverview1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabOverview As System.Windows.Forms.TabPage
    Friend WithEvents TabInventar As System.Windows.Forms.TabPage
    Friend WithEvents TabDescription As System.Windows.Forms.TabPage
    Friend WithEvents TabBookings As System.Windows.Forms.TabPage
    Friend WithEvents ControlAssetOverview1 As Ixtelix.Columna.Api.UI.ControlAssetOverview
    Friend WithEvents ControlAssetInventar1 As Ixtelix.Columna.Api.UI.ControlAssetInventar
    Friend WithEvents ControlAssetDescription1 As Ixtelix.Columna.Api.UI.ControlAssetDescription
    Friend WithEvents ControlBookingsOverview1 As Ixtelix.Columna.Api.UI.ControlBookingsOverview
End Class
