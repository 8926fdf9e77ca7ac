Namespace Taldadex.CrediCapture.UI
Partial Class ControlOverTakeOptWithGroups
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
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(ControlOverTakeOptWithGroups))
        Dim lblAssetGroup As System.Windows.Forms.Label
        Dim lblAssetSubGroup As System.Windows.Forms.Label
        Dim TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
        Dim TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
        Me.cboAssetGroup = New System.Windows.Forms.ComboBox()
        Me.OverTakeOptionsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GroupsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.cboAssetSubGroup = New System.Windows.Forms.ComboBox()
        Me.SubGroupsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.grpDefinitionAssetGroup = New System.Windows.Forms.GroupBox()
        Me.ControlOverTakeOptions1 = New Ixtelix.Taldadex.CrediCapture.UI.ControlOverTakeOptions()
        lblAssetGroup = New System.Windows.Forms.Label()
        lblAssetSubGroup = New System.Windows.Forms.Label()
        TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        TableLayoutPanel2.SuspendLayout()
        CType(Me.OverTakeOptionsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubGroupsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        TableLayoutPanel1.SuspendLayout()
        Me.grpDefinitionAssetGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblAssetGroup
        '
        resources.ApplyResources(lblAssetGroup, "lblAssetGroup")
        lblAssetGroup.Name = "lblAssetGroup"
        '
        'lblAssetSubGroup
        '
        resources.ApplyResources(lblAssetSubGroup, "lblAssetSubGroup")
        lblAssetSubGroup.Name = "lblAssetSubGroup"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(TableLayoutPanel2, "TableLayoutPanel2")
        TableLayoutPanel2.Controls.Add(lblAssetGroup, 0, 0)
        TableLayoutPanel2.Controls.Add(Me.cboAssetGroup, 1, 0)
        TableLayoutPanel2.Controls.Add(lblAssetSubGroup, 0, 1)
        TableLayoutPanel2.Controls.Add(Me.cboAssetSubGroup, 1, 1)
        TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'cboAssetGroup
        '
        resources.ApplyResources(Me.cboAssetGroup, "cboAssetGroup")
        Me.cboAssetGroup.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.OverTakeOptionsBindingSource, "Group", True))
        Me.cboAssetGroup.DataSource = Me.GroupsBindingSource
        Me.cboAssetGroup.DisplayMember = "Name"
        Me.cboAssetGroup.FormattingEnabled = True
        Me.cboAssetGroup.Name = "cboAssetGroup"
        Me.cboAssetGroup.ValueMember = "Value"
        '
        'OverTakeOptionsBindingSource
        '
        Me.OverTakeOptionsBindingSource.DataSource = GetType(Ixtelix.Columna.CrediCapture.OverTakeOptions)
        '
        'GroupsBindingSource
        '
        Me.GroupsBindingSource.DataSource = GetType(Ixtelix.Core.CboItems)
        '
        'cboAssetSubGroup
        '
        resources.ApplyResources(Me.cboAssetSubGroup, "cboAssetSubGroup")
        Me.cboAssetSubGroup.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.OverTakeOptionsBindingSource, "SubGroup", True))
        Me.cboAssetSubGroup.DataSource = Me.SubGroupsBindingSource
        Me.cboAssetSubGroup.DisplayMember = "Name"
        Me.cboAssetSubGroup.FormattingEnabled = True
        Me.cboAssetSubGroup.Name = "cboAssetSubGroup"
        Me.cboAssetSubGroup.ValueMember = "Value"
        '
        'SubGroupsBindingSource
        '
        Me.SubGroupsBindingSource.DataMember = "SubList"
        Me.SubGroupsBindingSource.DataSource = Me.GroupsBindingSource
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(TableLayoutPanel1, "TableLayoutPanel1")
        TableLayoutPanel1.Controls.Add(Me.grpDefinitionAssetGroup, 0, 0)
        TableLayoutPanel1.Controls.Add(Me.ControlOverTakeOptions1, 0, 1)
        TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'grpDefinitionAssetGroup
        '
        resources.ApplyResources(Me.grpDefinitionAssetGroup, "grpDefinitionAssetGroup")
        Me.grpDefinitionAssetGroup.Controls.Add(TableLayoutPanel2)
        Me.grpDefinitionAssetGroup.Name = "grpDefinitionAssetGroup"
        Me.grpDefinitionAssetGroup.TabStop = False
        '
        'ControlOverTakeOptions1
        '
        Me.ControlOverTakeOptions1.BackColor = System.Drawing.SystemColors.Control
        Me.ControlOverTakeOptions1.BackgroundColor = CType(-2147483633, Integer)
        resources.ApplyResources(Me.ControlOverTakeOptions1, "ControlOverTakeOptions1")
        Me.ControlOverTakeOptions1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ControlOverTakeOptions1.ForegroundColor = CType(-2147483630, Integer)
        Me.ControlOverTakeOptions1.Name = "ControlOverTakeOptions1"
        '
        'ControlOverTakeOptWithGroups
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(TableLayoutPanel1)
        Me.Name = "ControlOverTakeOptWithGroups"
        TableLayoutPanel2.ResumeLayout(False)
        TableLayoutPanel2.PerformLayout()
        CType(Me.OverTakeOptionsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubGroupsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        TableLayoutPanel1.ResumeLayout(False)
        Me.grpDefinitionAssetGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents grpDefinitionAssetGroup As System.Windows.Forms.GroupBox
    Private WithEvents cboAssetSubGroup As System.Windows.Forms.ComboBox
    Private WithEvents cboAssetGroup As System.Windows.Forms.ComboBox
    Private WithEvents GroupsBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents SubGroupsBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents OverTakeOptionsBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents ControlOverTakeOptions1 As Ixtelix.Taldadex.CrediCapture.UI.ControlOverTakeOptions

End Class
End Namespace
