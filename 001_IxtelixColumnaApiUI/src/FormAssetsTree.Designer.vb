<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAssetsTree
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAssetsTree))
        Me.ControlAssetsTree1 = New Ixtelix.Columna.Api.UI.ControlAssetsTree()
        Me.FormStateSaver1 = New Ixtelix.Utilities.PositionSaver.FormStateSaver()
        Me.TxtLabelProvider1 = New Ixtelix.TextTranslation.Component.TxtLabelProvider()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ControlAssetsTree1
        '
        Me.ControlAssetsTree1.App = Nothing
        Me.ControlAssetsTree1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ControlAssetsTree1.FormAssetData = Nothing
        Me.ControlAssetsTree1.FormGroupDetails = Nothing
        Me.ControlAssetsTree1.Location = New System.Drawing.Point(0, 0)
        Me.ControlAssetsTree1.Name = "ControlAssetsTree1"
        Me.ControlAssetsTree1.Size = New System.Drawing.Size(347, 858)
        Me.ControlAssetsTree1.TabIndex = 0
        '
        'FormStateSaver1
        '
        Me.FormStateSaver1.FormToSave = Me
        '
        'TxtLabelProvider1
        '
        Me.TxtLabelProvider1.ProductNumber = 25
        '
        'FormAssetsTree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(347, 858)
        Me.Controls.Add(Me.ControlAssetsTree1)
        Me.MaximumSize = New System.Drawing.Size(363, 897)
        Me.MinimumSize = New System.Drawing.Size(363, 897)
        Me.Name = "FormAssetsTree"
        Me.Text = "Anlagen - Uebersicht"
        Me.TxtLabelProvider1.SetTxtLabel1(Me, New Ixtelix.TextTranslation.Component.TxtLabelKey(91, 1))
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ControlAssetsTree1 As Ixtelix.Columna.Api.UI.ControlAssetsTree
    Private WithEvents FormStateSaver1 As Ixtelix.Utilities.PositionSaver.FormStateSaver
    Friend WithEvents TxtLabelProvider1 As Ixtelix.TextTranslation.Component.TxtLabelProvider
End Class
