Namespace Columna.CrediCapture.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOpenInvoices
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOpenInvoices))
        Dim TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdDetails = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdShow = New System.Windows.Forms.Button()
        Me.FormStateSaver1 = New Ixtelix.Utilities.PositionSaver.FormStateSaver()
        Me.ControlOpenInvoices1 = New Ixtelix.Columna.CrediCapture.UI.ControlOpenInvoices()
        Me.cmdUpdateOp = New System.Windows.Forms.Button()
        TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(TableLayoutPanel1, "TableLayoutPanel1")
        TableLayoutPanel1.Controls.Add(Me.cmdApply, 3, 0)
        TableLayoutPanel1.Controls.Add(Me.cmdDetails, 1, 0)
        TableLayoutPanel1.Controls.Add(Me.cmdDelete, 2, 0)
        TableLayoutPanel1.Controls.Add(Me.cmdCancel, 4, 0)
        TableLayoutPanel1.Controls.Add(Me.cmdShow, 0, 0)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'cmdApply
        '
        resources.ApplyResources(Me.cmdApply, "cmdApply")
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.UseVisualStyleBackColor = True
        '
        'cmdDetails
        '
        resources.ApplyResources(Me.cmdDetails, "cmdDetails")
        Me.cmdDetails.Name = "cmdDetails"
        Me.cmdDetails.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        resources.ApplyResources(Me.cmdDelete, "cmdDelete")
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdShow
        '
        resources.ApplyResources(Me.cmdShow, "cmdShow")
        Me.cmdShow.Name = "cmdShow"
        Me.cmdShow.UseVisualStyleBackColor = True
        '
        'FormStateSaver1
        '
        Me.FormStateSaver1.FormToSave = Me
        '
        'ControlOpenInvoices1
        '
        resources.ApplyResources(Me.ControlOpenInvoices1, "ControlOpenInvoices1")
        Me.ControlOpenInvoices1.BackColor = System.Drawing.SystemColors.Control
        Me.ControlOpenInvoices1.BackgroundColor = -2147483633
        Me.ControlOpenInvoices1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ControlOpenInvoices1.ForegroundColor = -2147483630
        Me.ControlOpenInvoices1.Name = "ControlOpenInvoices1"
        Me.ControlOpenInvoices1.View = Ixtelix.Columna.CrediCapture.UI.OpenInvoicesView.EditMode
        '
        'cmdUpdateOp
        '
        resources.ApplyResources(Me.cmdUpdateOp, "cmdUpdateOp")
        Me.cmdUpdateOp.Name = "cmdUpdateOp"
        Me.cmdUpdateOp.UseVisualStyleBackColor = True
        '
        'FormOpenInvoices
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmdUpdateOp)
        Me.Controls.Add(Me.ControlOpenInvoices1)
        Me.Controls.Add(TableLayoutPanel1)
        Me.Name = "FormOpenInvoices"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        TableLayoutPanel1.ResumeLayout(False)
        TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents FormStateSaver1 As Utilities.PositionSaver.FormStateSaver
    Private WithEvents ControlOpenInvoices1 As ControlOpenInvoices
    Private WithEvents cmdDetails As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdApply As System.Windows.Forms.Button
    Private WithEvents cmdDelete As System.Windows.Forms.Button
    Private WithEvents cmdShow As System.Windows.Forms.Button
    Friend WithEvents cmdUpdateOp As System.Windows.Forms.Button
End Class
End Namespace
