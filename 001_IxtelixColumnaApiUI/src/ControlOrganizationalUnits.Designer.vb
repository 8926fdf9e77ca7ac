<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlOrganizationalUnits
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
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdSubNew = New System.Windows.Forms.Button()
        Me.cmdSubEdit = New System.Windows.Forms.Button()
        Me.cmdSubDelete = New System.Windows.Forms.Button()
        Me.lblSubOUs = New System.Windows.Forms.Label()
        Me.lblOUs = New System.Windows.Forms.Label()
        Me.OrganizationalUnitsDataGridView = New System.Windows.Forms.DataGridView()
        Me.NameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CostProfitCenterDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CostCenterManagerDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KeyDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IdDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ParentOrganizationalUnitsDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CboDisplayMemberDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TypeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SubTypeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LevelDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExpandedDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IconIndexDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HasChildrenDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NodesDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ParentNodeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Order1DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Order2DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Order3DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CboValueMemberDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nodes1DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ParentNode1DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OrganizationalUnitsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SubOrganizationalUnitsDataGridView = New System.Windows.Forms.DataGridView()
        Me.NameDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CostProfitCenterDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CostCenterManagerDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KeyDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IdDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ParentOrganizationalUnitsDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CboDisplayMemberDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TypeDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SubTypeDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LevelDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExpandedDataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IconIndexDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HasChildrenDataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NodesDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ParentNodeDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Order1DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Order2DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Order3DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CboValueMemberDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nodes1DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ParentNode1DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SubOrganizationalUnitsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TxtLabelProvider1 = New Ixtelix.TextTranslation.Component.TxtLabelProvider()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.OrganizationalUnitsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrganizationalUnitsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubOrganizationalUnitsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubOrganizationalUnitsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdNew, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdEdit, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdDelete, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdSubNew, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdSubEdit, 5, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdSubDelete, 6, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSubOUs, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblOUs, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OrganizationalUnitsDataGridView, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.SubOrganizationalUnitsDataGridView, 4, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(680, 380)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'cmdNew
        '
        Me.cmdNew.Location = New System.Drawing.Point(3, 354)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(75, 23)
        Me.cmdNew.TabIndex = 0
        Me.cmdNew.Text = "&Neu"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdNew, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 5))
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'cmdEdit
        '
        Me.cmdEdit.Location = New System.Drawing.Point(112, 354)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(74, 23)
        Me.cmdEdit.TabIndex = 1
        Me.cmdEdit.Text = "&Aendern"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdEdit, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 8))
        Me.cmdEdit.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(221, 354)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(74, 23)
        Me.cmdDelete.TabIndex = 2
        Me.cmdDelete.Text = "&Löschen"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdDelete, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 6))
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdSubNew
        '
        Me.cmdSubNew.Location = New System.Drawing.Point(350, 354)
        Me.cmdSubNew.Name = "cmdSubNew"
        Me.cmdSubNew.Size = New System.Drawing.Size(74, 23)
        Me.cmdSubNew.TabIndex = 3
        Me.cmdSubNew.Text = "N&eu"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdSubNew, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 9))
        Me.cmdSubNew.UseVisualStyleBackColor = True
        '
        'cmdSubEdit
        '
        Me.cmdSubEdit.Location = New System.Drawing.Point(459, 354)
        Me.cmdSubEdit.Name = "cmdSubEdit"
        Me.cmdSubEdit.Size = New System.Drawing.Size(74, 23)
        Me.cmdSubEdit.TabIndex = 4
        Me.cmdSubEdit.Text = "Aen&dern"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdSubEdit, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 11))
        Me.cmdSubEdit.UseVisualStyleBackColor = True
        '
        'cmdSubDelete
        '
        Me.cmdSubDelete.Location = New System.Drawing.Point(568, 354)
        Me.cmdSubDelete.Name = "cmdSubDelete"
        Me.cmdSubDelete.Size = New System.Drawing.Size(74, 23)
        Me.cmdSubDelete.TabIndex = 5
        Me.cmdSubDelete.Text = "Lö&schen"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdSubDelete, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 10))
        Me.cmdSubDelete.UseVisualStyleBackColor = True
        '
        'lblSubOUs
        '
        Me.lblSubOUs.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblSubOUs, 3)
        Me.lblSubOUs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubOUs.Location = New System.Drawing.Point(350, 0)
        Me.lblSubOUs.Name = "lblSubOUs"
        Me.lblSubOUs.Size = New System.Drawing.Size(185, 13)
        Me.lblSubOUs.TabIndex = 7
        Me.lblSubOUs.Text = "Organisatorische Sub-Einheiten"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.lblSubOUs, New Ixtelix.TextTranslation.Component.TxtLabelKey(48, 8))
        '
        'lblOUs
        '
        Me.lblOUs.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblOUs, 3)
        Me.lblOUs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOUs.Location = New System.Drawing.Point(3, 0)
        Me.lblOUs.Name = "lblOUs"
        Me.lblOUs.Size = New System.Drawing.Size(159, 13)
        Me.lblOUs.TabIndex = 6
        Me.lblOUs.Text = "Organisatorische Einheiten"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.lblOUs, New Ixtelix.TextTranslation.Component.TxtLabelKey(48, 7))
        '
        'OrganizationalUnitsDataGridView
        '
        Me.OrganizationalUnitsDataGridView.AllowUserToAddRows = False
        Me.OrganizationalUnitsDataGridView.AllowUserToDeleteRows = False
        Me.OrganizationalUnitsDataGridView.AllowUserToOrderColumns = True
        Me.OrganizationalUnitsDataGridView.AllowUserToResizeRows = False
        Me.OrganizationalUnitsDataGridView.AutoGenerateColumns = False
        Me.OrganizationalUnitsDataGridView.BackgroundColor = System.Drawing.Color.White
        Me.OrganizationalUnitsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.OrganizationalUnitsDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NameDataGridViewTextBoxColumn, Me.CostProfitCenterDataGridViewTextBoxColumn, Me.CostCenterManagerDataGridViewTextBoxColumn, Me.KeyDataGridViewTextBoxColumn, Me.IdDataGridViewTextBoxColumn, Me.ParentOrganizationalUnitsDataGridViewTextBoxColumn, Me.CboDisplayMemberDataGridViewTextBoxColumn, Me.TypeDataGridViewTextBoxColumn, Me.SubTypeDataGridViewTextBoxColumn, Me.StatusDataGridViewTextBoxColumn, Me.LevelDataGridViewTextBoxColumn, Me.ExpandedDataGridViewCheckBoxColumn, Me.IconIndexDataGridViewTextBoxColumn, Me.HasChildrenDataGridViewCheckBoxColumn, Me.NodesDataGridViewTextBoxColumn, Me.ParentNodeDataGridViewTextBoxColumn, Me.Order1DataGridViewTextBoxColumn, Me.Order2DataGridViewTextBoxColumn, Me.Order3DataGridViewTextBoxColumn, Me.CboValueMemberDataGridViewTextBoxColumn, Me.Nodes1DataGridViewTextBoxColumn, Me.ParentNode1DataGridViewTextBoxColumn})
        Me.TableLayoutPanel1.SetColumnSpan(Me.OrganizationalUnitsDataGridView, 3)
        Me.OrganizationalUnitsDataGridView.DataSource = Me.OrganizationalUnitsBindingSource
        Me.OrganizationalUnitsDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OrganizationalUnitsDataGridView.Location = New System.Drawing.Point(3, 16)
        Me.OrganizationalUnitsDataGridView.Name = "OrganizationalUnitsDataGridView"
        Me.OrganizationalUnitsDataGridView.ReadOnly = True
        Me.OrganizationalUnitsDataGridView.RowHeadersVisible = False
        Me.OrganizationalUnitsDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.OrganizationalUnitsDataGridView.Size = New System.Drawing.Size(321, 332)
        Me.OrganizationalUnitsDataGridView.TabIndex = 8
        '
        'NameDataGridViewTextBoxColumn
        '
        Me.NameDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NameDataGridViewTextBoxColumn.DataPropertyName = "Name"
        Me.NameDataGridViewTextBoxColumn.HeaderText = "Bezeichnung"
        Me.NameDataGridViewTextBoxColumn.Name = "NameDataGridViewTextBoxColumn"
        Me.NameDataGridViewTextBoxColumn.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.NameDataGridViewTextBoxColumn, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 4))
        '
        'CostProfitCenterDataGridViewTextBoxColumn
        '
        Me.CostProfitCenterDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CostProfitCenterDataGridViewTextBoxColumn.DataPropertyName = "CostProfitCenter"
        Me.CostProfitCenterDataGridViewTextBoxColumn.FillWeight = 80.0!
        Me.CostProfitCenterDataGridViewTextBoxColumn.HeaderText = "Kst/Ktr.-Nummer"
        Me.CostProfitCenterDataGridViewTextBoxColumn.Name = "CostProfitCenterDataGridViewTextBoxColumn"
        Me.CostProfitCenterDataGridViewTextBoxColumn.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.CostProfitCenterDataGridViewTextBoxColumn, New Ixtelix.TextTranslation.Component.TxtLabelKey(47, 7))
        '
        'CostCenterManagerDataGridViewTextBoxColumn
        '
        Me.CostCenterManagerDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CostCenterManagerDataGridViewTextBoxColumn.DataPropertyName = "CostCenterManager"
        Me.CostCenterManagerDataGridViewTextBoxColumn.HeaderText = "Kostenstellenleiter"
        Me.CostCenterManagerDataGridViewTextBoxColumn.Name = "CostCenterManagerDataGridViewTextBoxColumn"
        Me.CostCenterManagerDataGridViewTextBoxColumn.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.CostCenterManagerDataGridViewTextBoxColumn, New Ixtelix.TextTranslation.Component.TxtLabelKey(89, 7))
        '
        'KeyDataGridViewTextBoxColumn
        '
        Me.KeyDataGridViewTextBoxColumn.DataPropertyName = "Key"
        Me.KeyDataGridViewTextBoxColumn.HeaderText = "Key"
        Me.KeyDataGridViewTextBoxColumn.Name = "KeyDataGridViewTextBoxColumn"
        Me.KeyDataGridViewTextBoxColumn.ReadOnly = True
        Me.KeyDataGridViewTextBoxColumn.Visible = False
        '
        'IdDataGridViewTextBoxColumn
        '
        Me.IdDataGridViewTextBoxColumn.DataPropertyName = "Id"
        Me.IdDataGridViewTextBoxColumn.HeaderText = "Id"
        Me.IdDataGridViewTextBoxColumn.Name = "IdDataGridViewTextBoxColumn"
        Me.IdDataGridViewTextBoxColumn.ReadOnly = True
        Me.IdDataGridViewTextBoxColumn.Visible = False
        '
        'ParentOrganizationalUnitsDataGridViewTextBoxColumn
        '
        Me.ParentOrganizationalUnitsDataGridViewTextBoxColumn.DataPropertyName = "ParentOrganizationalUnits"
        Me.ParentOrganizationalUnitsDataGridViewTextBoxColumn.HeaderText = "ParentOrganizationalUnits"
        Me.ParentOrganizationalUnitsDataGridViewTextBoxColumn.Name = "ParentOrganizationalUnitsDataGridViewTextBoxColumn"
        Me.ParentOrganizationalUnitsDataGridViewTextBoxColumn.ReadOnly = True
        Me.ParentOrganizationalUnitsDataGridViewTextBoxColumn.Visible = False
        '
        'CboDisplayMemberDataGridViewTextBoxColumn
        '
        Me.CboDisplayMemberDataGridViewTextBoxColumn.DataPropertyName = "CboDisplayMember"
        Me.CboDisplayMemberDataGridViewTextBoxColumn.HeaderText = "CboDisplayMember"
        Me.CboDisplayMemberDataGridViewTextBoxColumn.Name = "CboDisplayMemberDataGridViewTextBoxColumn"
        Me.CboDisplayMemberDataGridViewTextBoxColumn.ReadOnly = True
        Me.CboDisplayMemberDataGridViewTextBoxColumn.Visible = False
        '
        'TypeDataGridViewTextBoxColumn
        '
        Me.TypeDataGridViewTextBoxColumn.DataPropertyName = "Type"
        Me.TypeDataGridViewTextBoxColumn.HeaderText = "Type"
        Me.TypeDataGridViewTextBoxColumn.Name = "TypeDataGridViewTextBoxColumn"
        Me.TypeDataGridViewTextBoxColumn.ReadOnly = True
        Me.TypeDataGridViewTextBoxColumn.Visible = False
        '
        'SubTypeDataGridViewTextBoxColumn
        '
        Me.SubTypeDataGridViewTextBoxColumn.DataPropertyName = "SubType"
        Me.SubTypeDataGridViewTextBoxColumn.HeaderText = "SubType"
        Me.SubTypeDataGridViewTextBoxColumn.Name = "SubTypeDataGridViewTextBoxColumn"
        Me.SubTypeDataGridViewTextBoxColumn.ReadOnly = True
        Me.SubTypeDataGridViewTextBoxColumn.Visible = False
        '
        'StatusDataGridViewTextBoxColumn
        '
        Me.StatusDataGridViewTextBoxColumn.DataPropertyName = "Status"
        Me.StatusDataGridViewTextBoxColumn.HeaderText = "Status"
        Me.StatusDataGridViewTextBoxColumn.Name = "StatusDataGridViewTextBoxColumn"
        Me.StatusDataGridViewTextBoxColumn.ReadOnly = True
        Me.StatusDataGridViewTextBoxColumn.Visible = False
        '
        'LevelDataGridViewTextBoxColumn
        '
        Me.LevelDataGridViewTextBoxColumn.DataPropertyName = "Level"
        Me.LevelDataGridViewTextBoxColumn.HeaderText = "Level"
        Me.LevelDataGridViewTextBoxColumn.Name = "LevelDataGridViewTextBoxColumn"
        Me.LevelDataGridViewTextBoxColumn.ReadOnly = True
        Me.LevelDataGridViewTextBoxColumn.Visible = False
        '
        'ExpandedDataGridViewCheckBoxColumn
        '
        Me.ExpandedDataGridViewCheckBoxColumn.DataPropertyName = "Expanded"
        Me.ExpandedDataGridViewCheckBoxColumn.HeaderText = "Expanded"
        Me.ExpandedDataGridViewCheckBoxColumn.Name = "ExpandedDataGridViewCheckBoxColumn"
        Me.ExpandedDataGridViewCheckBoxColumn.ReadOnly = True
        Me.ExpandedDataGridViewCheckBoxColumn.Visible = False
        '
        'IconIndexDataGridViewTextBoxColumn
        '
        Me.IconIndexDataGridViewTextBoxColumn.DataPropertyName = "IconIndex"
        Me.IconIndexDataGridViewTextBoxColumn.HeaderText = "IconIndex"
        Me.IconIndexDataGridViewTextBoxColumn.Name = "IconIndexDataGridViewTextBoxColumn"
        Me.IconIndexDataGridViewTextBoxColumn.ReadOnly = True
        Me.IconIndexDataGridViewTextBoxColumn.Visible = False
        '
        'HasChildrenDataGridViewCheckBoxColumn
        '
        Me.HasChildrenDataGridViewCheckBoxColumn.DataPropertyName = "HasChildren"
        Me.HasChildrenDataGridViewCheckBoxColumn.HeaderText = "HasChildren"
        Me.HasChildrenDataGridViewCheckBoxColumn.Name = "HasChildrenDataGridViewCheckBoxColumn"
        Me.HasChildrenDataGridViewCheckBoxColumn.ReadOnly = True
        Me.HasChildrenDataGridViewCheckBoxColumn.Visible = False
        '
        'NodesDataGridViewTextBoxColumn
        '
        Me.NodesDataGridViewTextBoxColumn.DataPropertyName = "Nodes"
        Me.NodesDataGridViewTextBoxColumn.HeaderText = "Nodes"
        Me.NodesDataGridViewTextBoxColumn.Name = "NodesDataGridViewTextBoxColumn"
        Me.NodesDataGridViewTextBoxColumn.ReadOnly = True
        Me.NodesDataGridViewTextBoxColumn.Visible = False
        '
        'ParentNodeDataGridViewTextBoxColumn
        '
        Me.ParentNodeDataGridViewTextBoxColumn.DataPropertyName = "ParentNode"
        Me.ParentNodeDataGridViewTextBoxColumn.HeaderText = "ParentNode"
        Me.ParentNodeDataGridViewTextBoxColumn.Name = "ParentNodeDataGridViewTextBoxColumn"
        Me.ParentNodeDataGridViewTextBoxColumn.ReadOnly = True
        Me.ParentNodeDataGridViewTextBoxColumn.Visible = False
        '
        'Order1DataGridViewTextBoxColumn
        '
        Me.Order1DataGridViewTextBoxColumn.DataPropertyName = "Order1"
        Me.Order1DataGridViewTextBoxColumn.HeaderText = "Order1"
        Me.Order1DataGridViewTextBoxColumn.Name = "Order1DataGridViewTextBoxColumn"
        Me.Order1DataGridViewTextBoxColumn.ReadOnly = True
        Me.Order1DataGridViewTextBoxColumn.Visible = False
        '
        'Order2DataGridViewTextBoxColumn
        '
        Me.Order2DataGridViewTextBoxColumn.DataPropertyName = "Order2"
        Me.Order2DataGridViewTextBoxColumn.HeaderText = "Order2"
        Me.Order2DataGridViewTextBoxColumn.Name = "Order2DataGridViewTextBoxColumn"
        Me.Order2DataGridViewTextBoxColumn.ReadOnly = True
        Me.Order2DataGridViewTextBoxColumn.Visible = False
        '
        'Order3DataGridViewTextBoxColumn
        '
        Me.Order3DataGridViewTextBoxColumn.DataPropertyName = "Order3"
        Me.Order3DataGridViewTextBoxColumn.HeaderText = "Order3"
        Me.Order3DataGridViewTextBoxColumn.Name = "Order3DataGridViewTextBoxColumn"
        Me.Order3DataGridViewTextBoxColumn.ReadOnly = True
        Me.Order3DataGridViewTextBoxColumn.Visible = False
        '
        'CboValueMemberDataGridViewTextBoxColumn
        '
        Me.CboValueMemberDataGridViewTextBoxColumn.DataPropertyName = "CboValueMember"
        Me.CboValueMemberDataGridViewTextBoxColumn.HeaderText = "CboValueMember"
        Me.CboValueMemberDataGridViewTextBoxColumn.Name = "CboValueMemberDataGridViewTextBoxColumn"
        Me.CboValueMemberDataGridViewTextBoxColumn.ReadOnly = True
        Me.CboValueMemberDataGridViewTextBoxColumn.Visible = False
        '
        'Nodes1DataGridViewTextBoxColumn
        '
        Me.Nodes1DataGridViewTextBoxColumn.DataPropertyName = "Nodes1"
        Me.Nodes1DataGridViewTextBoxColumn.HeaderText = "Nodes1"
        Me.Nodes1DataGridViewTextBoxColumn.Name = "Nodes1DataGridViewTextBoxColumn"
        Me.Nodes1DataGridViewTextBoxColumn.ReadOnly = True
        Me.Nodes1DataGridViewTextBoxColumn.Visible = False
        '
        'ParentNode1DataGridViewTextBoxColumn
        '
        Me.ParentNode1DataGridViewTextBoxColumn.DataPropertyName = "ParentNode1"
        Me.ParentNode1DataGridViewTextBoxColumn.HeaderText = "ParentNode1"
        Me.ParentNode1DataGridViewTextBoxColumn.Name = "ParentNode1DataGridViewTextBoxColumn"
        Me.ParentNode1DataGridViewTextBoxColumn.ReadOnly = True
        Me.ParentNode1DataGridViewTextBoxColumn.Visible = False
        '
        'OrganizationalUnitsBindingSource
        '
        Me.OrganizationalUnitsBindingSource.DataSource = GetType(OrganizationalUnits)
        '
        'SubOrganizationalUnitsDataGridView
        '
        Me.SubOrganizationalUnitsDataGridView.AllowUserToAddRows = False
        Me.SubOrganizationalUnitsDataGridView.AllowUserToDeleteRows = False
        Me.SubOrganizationalUnitsDataGridView.AllowUserToOrderColumns = True
        Me.SubOrganizationalUnitsDataGridView.AllowUserToResizeRows = False
        Me.SubOrganizationalUnitsDataGridView.AutoGenerateColumns = False
        Me.SubOrganizationalUnitsDataGridView.BackgroundColor = System.Drawing.Color.White
        Me.SubOrganizationalUnitsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SubOrganizationalUnitsDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NameDataGridViewTextBoxColumn1, Me.CostProfitCenterDataGridViewTextBoxColumn1, Me.CostCenterManagerDataGridViewTextBoxColumn1, Me.KeyDataGridViewTextBoxColumn1, Me.IdDataGridViewTextBoxColumn1, Me.ParentOrganizationalUnitsDataGridViewTextBoxColumn1, Me.CboDisplayMemberDataGridViewTextBoxColumn1, Me.TypeDataGridViewTextBoxColumn1, Me.SubTypeDataGridViewTextBoxColumn1, Me.StatusDataGridViewTextBoxColumn1, Me.LevelDataGridViewTextBoxColumn1, Me.ExpandedDataGridViewCheckBoxColumn1, Me.IconIndexDataGridViewTextBoxColumn1, Me.HasChildrenDataGridViewCheckBoxColumn1, Me.NodesDataGridViewTextBoxColumn1, Me.ParentNodeDataGridViewTextBoxColumn1, Me.Order1DataGridViewTextBoxColumn1, Me.Order2DataGridViewTextBoxColumn1, Me.Order3DataGridViewTextBoxColumn1, Me.CboValueMemberDataGridViewTextBoxColumn1, Me.Nodes1DataGridViewTextBoxColumn1, Me.ParentNode1DataGridViewTextBoxColumn1})
        Me.TableLayoutPanel1.SetColumnSpan(Me.SubOrganizationalUnitsDataGridView, 3)
        Me.SubOrganizationalUnitsDataGridView.DataSource = Me.SubOrganizationalUnitsBindingSource
        Me.SubOrganizationalUnitsDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubOrganizationalUnitsDataGridView.Location = New System.Drawing.Point(350, 16)
        Me.SubOrganizationalUnitsDataGridView.Name = "SubOrganizationalUnitsDataGridView"
        Me.SubOrganizationalUnitsDataGridView.ReadOnly = True
        Me.SubOrganizationalUnitsDataGridView.RowHeadersVisible = False
        Me.SubOrganizationalUnitsDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.SubOrganizationalUnitsDataGridView.Size = New System.Drawing.Size(327, 332)
        Me.SubOrganizationalUnitsDataGridView.TabIndex = 9
        '
        'NameDataGridViewTextBoxColumn1
        '
        Me.NameDataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NameDataGridViewTextBoxColumn1.DataPropertyName = "Name"
        Me.NameDataGridViewTextBoxColumn1.HeaderText = "Bezeichnung"
        Me.NameDataGridViewTextBoxColumn1.Name = "NameDataGridViewTextBoxColumn1"
        Me.NameDataGridViewTextBoxColumn1.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.NameDataGridViewTextBoxColumn1, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 4))
        '
        'CostProfitCenterDataGridViewTextBoxColumn1
        '
        Me.CostProfitCenterDataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CostProfitCenterDataGridViewTextBoxColumn1.DataPropertyName = "CostProfitCenter"
        Me.CostProfitCenterDataGridViewTextBoxColumn1.FillWeight = 80.0!
        Me.CostProfitCenterDataGridViewTextBoxColumn1.HeaderText = "Kst/Ktr.-Nummer"
        Me.CostProfitCenterDataGridViewTextBoxColumn1.Name = "CostProfitCenterDataGridViewTextBoxColumn1"
        Me.CostProfitCenterDataGridViewTextBoxColumn1.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.CostProfitCenterDataGridViewTextBoxColumn1, New Ixtelix.TextTranslation.Component.TxtLabelKey(47, 7))
        '
        'CostCenterManagerDataGridViewTextBoxColumn1
        '
        Me.CostCenterManagerDataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CostCenterManagerDataGridViewTextBoxColumn1.DataPropertyName = "CostCenterManager"
        Me.CostCenterManagerDataGridViewTextBoxColumn1.HeaderText = "Kostenstellenleiter"
        Me.CostCenterManagerDataGridViewTextBoxColumn1.Name = "CostCenterManagerDataGridViewTextBoxColumn1"
        Me.CostCenterManagerDataGridViewTextBoxColumn1.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.CostCenterManagerDataGridViewTextBoxColumn1, New Ixtelix.TextTranslation.Component.TxtLabelKey(89, 7))
        '
        'KeyDataGridViewTextBoxColumn1
        '
        Me.KeyDataGridViewTextBoxColumn1.DataPropertyName = "Key"
        Me.KeyDataGridViewTextBoxColumn1.HeaderText = "Key"
        Me.KeyDataGridViewTextBoxColumn1.Name = "KeyDataGridViewTextBoxColumn1"
        Me.KeyDataGridViewTextBoxColumn1.ReadOnly = True
        Me.KeyDataGridViewTextBoxColumn1.Visible = False
        '
        'IdDataGridViewTextBoxColumn1
        '
        Me.IdDataGridViewTextBoxColumn1.DataPropertyName = "Id"
        Me.IdDataGridViewTextBoxColumn1.HeaderText = "Id"
        Me.IdDataGridViewTextBoxColumn1.Name = "IdDataGridViewTextBoxColumn1"
        Me.IdDataGridViewTextBoxColumn1.ReadOnly = True
        Me.IdDataGridViewTextBoxColumn1.Visible = False
        '
        'ParentOrganizationalUnitsDataGridViewTextBoxColumn1
        '
        Me.ParentOrganizationalUnitsDataGridViewTextBoxColumn1.DataPropertyName = "ParentOrganizationalUnits"
        Me.ParentOrganizationalUnitsDataGridViewTextBoxColumn1.HeaderText = "ParentOrganizationalUnits"
        Me.ParentOrganizationalUnitsDataGridViewTextBoxColumn1.Name = "ParentOrganizationalUnitsDataGridViewTextBoxColumn1"
        Me.ParentOrganizationalUnitsDataGridViewTextBoxColumn1.ReadOnly = True
        Me.ParentOrganizationalUnitsDataGridViewTextBoxColumn1.Visible = False
        '
        'CboDisplayMemberDataGridViewTextBoxColumn1
        '
        Me.CboDisplayMemberDataGridViewTextBoxColumn1.DataPropertyName = "CboDisplayMember"
        Me.CboDisplayMemberDataGridViewTextBoxColumn1.HeaderText = "CboDisplayMember"
        Me.CboDisplayMemberDataGridViewTextBoxColumn1.Name = "CboDisplayMemberDataGridViewTextBoxColumn1"
        Me.CboDisplayMemberDataGridViewTextBoxColumn1.ReadOnly = True
        Me.CboDisplayMemberDataGridViewTextBoxColumn1.Visible = False
        '
        'TypeDataGridViewTextBoxColumn1
        '
        Me.TypeDataGridViewTextBoxColumn1.DataPropertyName = "Type"
        Me.TypeDataGridViewTextBoxColumn1.HeaderText = "Type"
        Me.TypeDataGridViewTextBoxColumn1.Name = "TypeDataGridViewTextBoxColumn1"
        Me.TypeDataGridViewTextBoxColumn1.ReadOnly = True
        Me.TypeDataGridViewTextBoxColumn1.Visible = False
        '
        'SubTypeDataGridViewTextBoxColumn1
        '
        Me.SubTypeDataGridViewTextBoxColumn1.DataPropertyName = "SubType"
        Me.SubTypeDataGridViewTextBoxColumn1.HeaderText = "SubType"
        Me.SubTypeDataGridViewTextBoxColumn1.Name = "SubTypeDataGridViewTextBoxColumn1"
        Me.SubTypeDataGridViewTextBoxColumn1.ReadOnly = True
        Me.SubTypeDataGridViewTextBoxColumn1.Visible = False
        '
        'StatusDataGridViewTextBoxColumn1
        '
        Me.StatusDataGridViewTextBoxColumn1.DataPropertyName = "Status"
        Me.StatusDataGridViewTextBoxColumn1.HeaderText = "Status"
        Me.StatusDataGridViewTextBoxColumn1.Name = "StatusDataGridViewTextBoxColumn1"
        Me.StatusDataGridViewTextBoxColumn1.ReadOnly = True
        Me.StatusDataGridViewTextBoxColumn1.Visible = False
        '
        'LevelDataGridViewTextBoxColumn1
        '
        Me.LevelDataGridViewTextBoxColumn1.DataPropertyName = "Level"
        Me.LevelDataGridViewTextBoxColumn1.HeaderText = "Level"
        Me.LevelDataGridViewTextBoxColumn1.Name = "LevelDataGridViewTextBoxColumn1"
        Me.LevelDataGridViewTextBoxColumn1.ReadOnly = True
        Me.LevelDataGridViewTextBoxColumn1.Visible = False
        '
        'ExpandedDataGridViewCheckBoxColumn1
        '
        Me.ExpandedDataGridViewCheckBoxColumn1.DataPropertyName = "Expanded"
        Me.ExpandedDataGridViewCheckBoxColumn1.HeaderText = "Expanded"
        Me.ExpandedDataGridViewCheckBoxColumn1.Name = "ExpandedDataGridViewCheckBoxColumn1"
        Me.ExpandedDataGridViewCheckBoxColumn1.ReadOnly = True
        Me.ExpandedDataGridViewCheckBoxColumn1.Visible = False
        '
        'IconIndexDataGridViewTextBoxColumn1
        '
        Me.IconIndexDataGridViewTextBoxColumn1.DataPropertyName = "IconIndex"
        Me.IconIndexDataGridViewTextBoxColumn1.HeaderText = "IconIndex"
        Me.IconIndexDataGridViewTextBoxColumn1.Name = "IconIndexDataGridViewTextBoxColumn1"
        Me.IconIndexDataGridViewTextBoxColumn1.ReadOnly = True
        Me.IconIndexDataGridViewTextBoxColumn1.Visible = False
        '
        'HasChildrenDataGridViewCheckBoxColumn1
        '
        Me.HasChildrenDataGridViewCheckBoxColumn1.DataPropertyName = "HasChildren"
        Me.HasChildrenDataGridViewCheckBoxColumn1.HeaderText = "HasChildren"
        Me.HasChildrenDataGridViewCheckBoxColumn1.Name = "HasChildrenDataGridViewCheckBoxColumn1"
        Me.HasChildrenDataGridViewCheckBoxColumn1.ReadOnly = True
        Me.HasChildrenDataGridViewCheckBoxColumn1.Visible = False
        '
        'NodesDataGridViewTextBoxColumn1
        '
        Me.NodesDataGridViewTextBoxColumn1.DataPropertyName = "Nodes"
        Me.NodesDataGridViewTextBoxColumn1.HeaderText = "Nodes"
        Me.NodesDataGridViewTextBoxColumn1.Name = "NodesDataGridViewTextBoxColumn1"
        Me.NodesDataGridViewTextBoxColumn1.ReadOnly = True
        Me.NodesDataGridViewTextBoxColumn1.Visible = False
        '
        'ParentNodeDataGridViewTextBoxColumn1
        '
        Me.ParentNodeDataGridViewTextBoxColumn1.DataPropertyName = "ParentNode"
        Me.ParentNodeDataGridViewTextBoxColumn1.HeaderText = "ParentNode"
        Me.ParentNodeDataGridViewTextBoxColumn1.Name = "ParentNodeDataGridViewTextBoxColumn1"
        Me.ParentNodeDataGridViewTextBoxColumn1.ReadOnly = True
        Me.ParentNodeDataGridViewTextBoxColumn1.Visible = False
        '
        'Order1DataGridViewTextBoxColumn1
        '
        Me.Order1DataGridViewTextBoxColumn1.DataPropertyName = "Order1"
        Me.Order1DataGridViewTextBoxColumn1.HeaderText = "Order1"
        Me.Order1DataGridViewTextBoxColumn1.Name = "Order1DataGridViewTextBoxColumn1"
        Me.Order1DataGridViewTextBoxColumn1.ReadOnly = True
        Me.Order1DataGridViewTextBoxColumn1.Visible = False
        '
        'Order2DataGridViewTextBoxColumn1
        '
        Me.Order2DataGridViewTextBoxColumn1.DataPropertyName = "Order2"
        Me.Order2DataGridViewTextBoxColumn1.HeaderText = "Order2"
        Me.Order2DataGridViewTextBoxColumn1.Name = "Order2DataGridViewTextBoxColumn1"
        Me.Order2DataGridViewTextBoxColumn1.ReadOnly = True
        Me.Order2DataGridViewTextBoxColumn1.Visible = False
        '
        'Order3DataGridViewTextBoxColumn1
        '
        Me.Order3DataGridViewTextBoxColumn1.DataPropertyName = "Order3"
        Me.Order3DataGridViewTextBoxColumn1.HeaderText = "Order3"
        Me.Order3DataGridViewTextBoxColumn1.Name = "Order3DataGridViewTextBoxColumn1"
        Me.Order3DataGridViewTextBoxColumn1.ReadOnly = True
        Me.Order3DataGridViewTextBoxColumn1.Visible = False
        '
        'CboValueMemberDataGridViewTextBoxColumn1
        '
        Me.CboValueMemberDataGridViewTextBoxColumn1.DataPropertyName = "CboValueMember"
        Me.CboValueMemberDataGridViewTextBoxColumn1.HeaderText = "CboValueMember"
        Me.CboValueMemberDataGridViewTextBoxColumn1.Name = "CboValueMemberDataGridViewTextBoxColumn1"
        Me.CboValueMemberDataGridViewTextBoxColumn1.ReadOnly = True
        Me.CboValueMemberDataGridViewTextBoxColumn1.Visible = False
        '
        'Nodes1DataGridViewTextBoxColumn1
        '
        Me.Nodes1DataGridViewTextBoxColumn1.DataPropertyName = "Nodes1"
        Me.Nodes1DataGridViewTextBoxColumn1.HeaderText = "Nodes1"
        Me.Nodes1DataGridViewTextBoxColumn1.Name = "Nodes1DataGridViewTextBoxColumn1"
        Me.Nodes1DataGridViewTextBoxColumn1.ReadOnly = True
        Me.Nodes1DataGridViewTextBoxColumn1.Visible = False
        '
        'ParentNode1DataGridViewTextBoxColumn1
        '
        Me.ParentNode1DataGridViewTextBoxColumn1.DataPropertyName = "ParentNode1"
        Me.ParentNode1DataGridViewTextBoxColumn1.HeaderText = "ParentNode1"
        Me.ParentNode1DataGridViewTextBoxColumn1.Name = "ParentNode1DataGridViewTextBoxColumn1"
        Me.ParentNode1DataGridViewTextBoxColumn1.ReadOnly = True
        Me.ParentNode1DataGridViewTextBoxColumn1.Visible = False
        '
        'SubOrganizationalUnitsBindingSource
        '
        Me.SubOrganizationalUnitsBindingSource.DataSource = GetType(OrganizationalUnits)
        '
        'TxtLabelProvider1
        '
        Me.TxtLabelProvider1.ProductNumber = 25
        '
        'ControlOrganizationalUnits
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlOrganizationalUnits"
        Me.Size = New System.Drawing.Size(680, 380)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.OrganizationalUnitsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrganizationalUnitsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubOrganizationalUnitsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubOrganizationalUnitsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents cmdNew As System.Windows.Forms.Button
    Private WithEvents cmdEdit As System.Windows.Forms.Button
    Private WithEvents cmdDelete As System.Windows.Forms.Button
    Private WithEvents cmdSubNew As System.Windows.Forms.Button
    Private WithEvents cmdSubEdit As System.Windows.Forms.Button
    Private WithEvents cmdSubDelete As System.Windows.Forms.Button
    Private WithEvents lblSubOUs As System.Windows.Forms.Label
    Private WithEvents lblOUs As System.Windows.Forms.Label
    Private WithEvents SubOrganizationalUnitsDataGridView As System.Windows.Forms.DataGridView
    Private WithEvents OrganizationalUnitsBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents OrganizationalUnitsDataGridView As System.Windows.Forms.DataGridView
    Private WithEvents SubOrganizationalUnitsBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents TxtLabelProvider1 As Ixtelix.TextTranslation.Component.TxtLabelProvider
    Private WithEvents NameDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents CostProfitCenterDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents CostCenterManagerDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents KeyDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents IdDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents ParentOrganizationalUnitsDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents CboDisplayMemberDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents TypeDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents SubTypeDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents StatusDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents LevelDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents ExpandedDataGridViewCheckBoxColumn1 As DataGridViewCheckBoxColumn
    Private WithEvents IconIndexDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents HasChildrenDataGridViewCheckBoxColumn1 As DataGridViewCheckBoxColumn
    Private WithEvents NodesDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents ParentNodeDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents Order1DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents Order2DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents Order3DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents CboValueMemberDataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents Nodes1DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents ParentNode1DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents NameDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents CostProfitCenterDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents CostCenterManagerDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents KeyDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents IdDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents ParentOrganizationalUnitsDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents CboDisplayMemberDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents TypeDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents SubTypeDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents StatusDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents LevelDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents ExpandedDataGridViewCheckBoxColumn As DataGridViewCheckBoxColumn
    Private WithEvents IconIndexDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents HasChildrenDataGridViewCheckBoxColumn As DataGridViewCheckBoxColumn
    Private WithEvents NodesDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents ParentNodeDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents Order1DataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents Order2DataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents Order3DataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents CboValueMemberDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents Nodes1DataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents ParentNode1DataGridViewTextBoxColumn As DataGridViewTextBoxColumn
End Class
