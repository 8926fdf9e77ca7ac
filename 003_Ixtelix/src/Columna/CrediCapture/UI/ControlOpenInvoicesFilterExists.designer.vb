Namespace Columna.CrediCapture.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ControlOpenInvoicesFilterExists
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlOpenInvoicesFilterExists))
        Me.lblShow = New System.Windows.Forms.Label()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.chkAssets = New System.Windows.Forms.CheckBox()
        Me.chkAccounting = New System.Windows.Forms.CheckBox()
        Me.chkCostAccounting = New System.Windows.Forms.CheckBox()
        Dim TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(TableLayoutPanel1, "TableLayoutPanel1")
        TableLayoutPanel1.Controls.Add(Me.lblShow, 0, 0)
        TableLayoutPanel1.Controls.Add(Me.chkAll, 1, 0)
        TableLayoutPanel1.Controls.Add(Me.chkAssets, 2, 0)
        TableLayoutPanel1.Controls.Add(Me.chkAccounting, 3, 0)
        TableLayoutPanel1.Controls.Add(Me.chkCostAccounting, 4, 0)
        TableLayoutPanel1.Cursor = System.Windows.Forms.Cursors.Default
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'lblShow
        '
        resources.ApplyResources(Me.lblShow, "lblShow")
        Me.lblShow.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblShow.Name = "lblShow"
        '
        'chkAll
        '
        resources.ApplyResources(Me.chkAll, "chkAll")
        Me.chkAll.Name = "chkAll"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'chkAssets
        '
        resources.ApplyResources(Me.chkAssets, "chkAssets")
        Me.chkAssets.Name = "chkAssets"
        Me.chkAssets.UseVisualStyleBackColor = True
        '
        'chkAccounting
        '
        resources.ApplyResources(Me.chkAccounting, "chkAccounting")
        Me.chkAccounting.Name = "chkAccounting"
        Me.chkAccounting.UseVisualStyleBackColor = True
        '
        'chkCostAccounting
        '
        resources.ApplyResources(Me.chkCostAccounting, "chkCostAccounting")
        Me.chkCostAccounting.Name = "chkCostAccounting"
        Me.chkCostAccounting.UseVisualStyleBackColor = True
        '
        'ControlOpenInvoicesFilterExists
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(TableLayoutPanel1)
        Me.Name = "ControlOpenInvoicesFilterExists"
        TableLayoutPanel1.ResumeLayout(False)
        TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents lblShow As Label
    Private WithEvents chkAll As CheckBox
    Private WithEvents chkAssets As CheckBox
    Private WithEvents chkAccounting As CheckBox
    Private WithEvents chkCostAccounting As CheckBox
End Class
End Namespace
