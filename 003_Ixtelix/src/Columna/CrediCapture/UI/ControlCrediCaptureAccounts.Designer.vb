Namespace Columna.CrediCapture.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlCrediCaptureAccounts
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim lblPoolAccounts As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ControlCrediCaptureAccounts))
        Dim lblCrediCaptureAccounts As System.Windows.Forms.Label
        Me.dgvCrediCaptureAccounts = New System.Windows.Forms.DataGridView()
        Me.IdDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NameDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CrediCapureAccountsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.dgvPoolAccounts = New System.Windows.Forms.DataGridView()
        Me.IdDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PoolAccountsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        lblPoolAccounts = New System.Windows.Forms.Label()
        lblCrediCaptureAccounts = New System.Windows.Forms.Label()
        Dim TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvCrediCaptureAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CrediCapureAccountsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvPoolAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PoolAccountsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPoolAccounts
        '
        resources.ApplyResources(lblPoolAccounts, "lblPoolAccounts")
        lblPoolAccounts.Name = "lblPoolAccounts"
        '
        'lblCrediCaptureAccounts
        '
        resources.ApplyResources(lblCrediCaptureAccounts, "lblCrediCaptureAccounts")
        lblCrediCaptureAccounts.Name = "lblCrediCaptureAccounts"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(TableLayoutPanel1, "TableLayoutPanel1")
        TableLayoutPanel1.Controls.Add(lblPoolAccounts, 0, 0)
        TableLayoutPanel1.Controls.Add(lblCrediCaptureAccounts, 2, 0)
        TableLayoutPanel1.Controls.Add(Me.dgvCrediCaptureAccounts, 2, 1)
        TableLayoutPanel1.Controls.Add(Me.cmdAdd, 1, 2)
        TableLayoutPanel1.Controls.Add(Me.cmdRemove, 1, 3)
        TableLayoutPanel1.Controls.Add(Me.dgvPoolAccounts, 0, 1)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'dgvCrediCaptureAccounts
        '
        Me.dgvCrediCaptureAccounts.AllowUserToAddRows = False
        Me.dgvCrediCaptureAccounts.AllowUserToDeleteRows = False
        Me.dgvCrediCaptureAccounts.AllowUserToResizeRows = False
        Me.dgvCrediCaptureAccounts.AutoGenerateColumns = False
        Me.dgvCrediCaptureAccounts.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvCrediCaptureAccounts.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.dgvCrediCaptureAccounts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvCrediCaptureAccounts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IdDataGridViewTextBoxColumn1, Me.NameDataGridViewTextBoxColumn1})
        Me.dgvCrediCaptureAccounts.DataSource = Me.CrediCapureAccountsBindingSource
        resources.ApplyResources(Me.dgvCrediCaptureAccounts, "dgvCrediCaptureAccounts")
        Me.dgvCrediCaptureAccounts.Name = "dgvCrediCaptureAccounts"
        Me.dgvCrediCaptureAccounts.ReadOnly = True
        Me.dgvCrediCaptureAccounts.RowHeadersVisible = False
        Me.dgvCrediCaptureAccounts.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        TableLayoutPanel1.SetRowSpan(Me.dgvCrediCaptureAccounts, 4)
        Me.dgvCrediCaptureAccounts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'IdDataGridViewTextBoxColumn1
        '
        Me.IdDataGridViewTextBoxColumn1.DataPropertyName = "Id"
        resources.ApplyResources(Me.IdDataGridViewTextBoxColumn1, "IdDataGridViewTextBoxColumn1")
        Me.IdDataGridViewTextBoxColumn1.Name = "IdDataGridViewTextBoxColumn1"
        Me.IdDataGridViewTextBoxColumn1.ReadOnly = True
        '
        'NameDataGridViewTextBoxColumn1
        '
        Me.NameDataGridViewTextBoxColumn1.DataPropertyName = "Name"
        resources.ApplyResources(Me.NameDataGridViewTextBoxColumn1, "NameDataGridViewTextBoxColumn1")
        Me.NameDataGridViewTextBoxColumn1.Name = "NameDataGridViewTextBoxColumn1"
        Me.NameDataGridViewTextBoxColumn1.ReadOnly = True
        '
        'CrediCapureAccountsBindingSource
        '
        Me.CrediCapureAccountsBindingSource.DataSource = GetType(Ixtelix.Columna.Api.CrediCaptureAccounts)
        '
        'cmdAdd
        '
        resources.ApplyResources(Me.cmdAdd, "cmdAdd")
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdRemove
        '
        resources.ApplyResources(Me.cmdRemove, "cmdRemove")
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.UseVisualStyleBackColor = True
        '
        'dgvPoolAccounts
        '
        Me.dgvPoolAccounts.AllowUserToAddRows = False
        Me.dgvPoolAccounts.AllowUserToDeleteRows = False
        Me.dgvPoolAccounts.AllowUserToResizeRows = False
        Me.dgvPoolAccounts.AutoGenerateColumns = False
        Me.dgvPoolAccounts.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvPoolAccounts.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.dgvPoolAccounts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvPoolAccounts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IdDataGridViewTextBoxColumn, Me.NameDataGridViewTextBoxColumn})
        Me.dgvPoolAccounts.DataSource = Me.PoolAccountsBindingSource
        resources.ApplyResources(Me.dgvPoolAccounts, "dgvPoolAccounts")
        Me.dgvPoolAccounts.Name = "dgvPoolAccounts"
        Me.dgvPoolAccounts.ReadOnly = True
        Me.dgvPoolAccounts.RowHeadersVisible = False
        Me.dgvPoolAccounts.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        TableLayoutPanel1.SetRowSpan(Me.dgvPoolAccounts, 4)
        Me.dgvPoolAccounts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'IdDataGridViewTextBoxColumn
        '
        Me.IdDataGridViewTextBoxColumn.DataPropertyName = "Id"
        resources.ApplyResources(Me.IdDataGridViewTextBoxColumn, "IdDataGridViewTextBoxColumn")
        Me.IdDataGridViewTextBoxColumn.Name = "IdDataGridViewTextBoxColumn"
        Me.IdDataGridViewTextBoxColumn.ReadOnly = True
        '
        'NameDataGridViewTextBoxColumn
        '
        Me.NameDataGridViewTextBoxColumn.DataPropertyName = "Name"
        resources.ApplyResources(Me.NameDataGridViewTextBoxColumn, "NameDataGridViewTextBoxColumn")
        Me.NameDataGridViewTextBoxColumn.Name = "NameDataGridViewTextBoxColumn"
        Me.NameDataGridViewTextBoxColumn.ReadOnly = True
        '
        'PoolAccountsBindingSource
        '
        Me.PoolAccountsBindingSource.DataSource = GetType(Ixtelix.Columna.Api.PoolAccounts)
        '
        'ControlCrediCaptureAccounts
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(TableLayoutPanel1)
        Me.Name = "ControlCrediCaptureAccounts"
        TableLayoutPanel1.ResumeLayout(False)
        TableLayoutPanel1.PerformLayout()
        CType(Me.dgvCrediCaptureAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CrediCapureAccountsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvPoolAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PoolAccountsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents dgvPoolAccounts As System.Windows.Forms.DataGridView
    Private WithEvents cmdAdd As System.Windows.Forms.Button
    Private WithEvents cmdRemove As System.Windows.Forms.Button
    Private WithEvents dgvCrediCaptureAccounts As System.Windows.Forms.DataGridView
    Private WithEvents PoolAccountsBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents CrediCapureAccountsBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents IdDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents NameDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents IdDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents NameDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
