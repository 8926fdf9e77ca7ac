<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAssetsTreeSearch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAssetsTreeSearch))
        Me.ControlAssetsTreeSearch1 = New Ixtelix.Columna.Api.UI.ControlAssetsTreeSearch()
        Me.SuspendLayout()
        '
        'ControlAssetsTreeSearch1
        '
        Me.ControlAssetsTreeSearch1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlAssetsTreeSearch1.Location = New System.Drawing.Point(0, 0)
        Me.ControlAssetsTreeSearch1.Name = "ControlAssetsTreeSearch1"
        Me.ControlAssetsTreeSearch1.ResultNodes = CType(resources.GetObject("ControlAssetsTreeSearch1.ResultNodes"), System.Collections.Generic.List(Of System.Windows.Forms.TreeNode))
        Me.ControlAssetsTreeSearch1.Size = New System.Drawing.Size(483, 247)
        Me.ControlAssetsTreeSearch1.TabIndex = 0
        Me.ControlAssetsTreeSearch1.TreeView = Nothing
        '
        'FormAssetsTreeSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(483, 247)
        Me.Controls.Add(Me.ControlAssetsTreeSearch1)
        Me.Name = "FormAssetsTreeSearch"
        Me.Text = "FormAssetsTreeSearch"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ControlAssetsTreeSearch1 As Ixtelix.Columna.Api.UI.ControlAssetsTreeSearch
End Class
