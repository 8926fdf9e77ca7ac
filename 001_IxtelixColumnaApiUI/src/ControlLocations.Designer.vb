<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlLocations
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
        Me.lblLocations = New System.Windows.Forms.Label()
        Me.LocationsDataGridView = New System.Windows.Forms.DataGridView()
        Me.KeyDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IdDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NameDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CboDisplayMemberDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CboValueMemberDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TypeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SubTypeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LevelDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExpandedDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IconIndexDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HasChildrenDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NodesDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nodes1DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ParentNodeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ParentNode1DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LocationsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SubLocationsDataGridView = New System.Windows.Forms.DataGridView()
        Me.KeyDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IdDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NameDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CboDisplayMemberDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CboValueMemberDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TypeDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SubTypeDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LevelDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExpandedDataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IconIndexDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HasChildrenDataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NodesDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nodes1DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ParentNodeDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ParentNode1DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SubLocationsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblSubLocations = New System.Windows.Forms.Label()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdNewSub = New System.Windows.Forms.Button()
        Me.cmdEditSub = New System.Windows.Forms.Button()
        Me.cmdDeleteSub = New System.Windows.Forms.Button()
        Me.TxtLabelProvider1 = New Ixtelix.TextTranslation.Component.TxtLabelProvider()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.LocationsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LocationsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubLocationsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubLocationsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblLocations, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LocationsDataGridView, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.SubLocationsDataGridView, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSubLocations, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdNew, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdEdit, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdDelete, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdNewSub, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdEditSub, 5, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdDeleteSub, 6, 2)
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
        'lblLocations
        '
        Me.lblLocations.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblLocations, 3)
        Me.lblLocations.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocations.Location = New System.Drawing.Point(3, 0)
        Me.lblLocations.Name = "lblLocations"
        Me.lblLocations.Size = New System.Drawing.Size(94, 13)
        Me.lblLocations.TabIndex = 0
        Me.lblLocations.Text = "Hauptstandorte"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.lblLocations, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 2))
        '
        'LocationsDataGridView
        '
        Me.LocationsDataGridView.AllowUserToAddRows = False
        Me.LocationsDataGridView.AllowUserToDeleteRows = False
        Me.LocationsDataGridView.AllowUserToOrderColumns = True
        Me.LocationsDataGridView.AllowUserToResizeRows = False
        Me.LocationsDataGridView.AutoGenerateColumns = False
        Me.LocationsDataGridView.BackgroundColor = System.Drawing.Color.White
        Me.LocationsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LocationsDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.KeyDataGridViewTextBoxColumn, Me.IdDataGridViewTextBoxColumn, Me.NameDataGridViewTextBoxColumn, Me.CboDisplayMemberDataGridViewTextBoxColumn, Me.CboValueMemberDataGridViewTextBoxColumn, Me.TypeDataGridViewTextBoxColumn, Me.SubTypeDataGridViewTextBoxColumn, Me.StatusDataGridViewTextBoxColumn, Me.LevelDataGridViewTextBoxColumn, Me.ExpandedDataGridViewCheckBoxColumn, Me.IconIndexDataGridViewTextBoxColumn, Me.HasChildrenDataGridViewCheckBoxColumn, Me.NodesDataGridViewTextBoxColumn, Me.Nodes1DataGridViewTextBoxColumn, Me.ParentNodeDataGridViewTextBoxColumn, Me.ParentNode1DataGridViewTextBoxColumn})
        Me.TableLayoutPanel1.SetColumnSpan(Me.LocationsDataGridView, 3)
        Me.LocationsDataGridView.DataSource = Me.LocationsBindingSource
        Me.LocationsDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LocationsDataGridView.Location = New System.Drawing.Point(3, 16)
        Me.LocationsDataGridView.Name = "LocationsDataGridView"
        Me.LocationsDataGridView.ReadOnly = True
        Me.LocationsDataGridView.RowHeadersVisible = False
        Me.LocationsDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.LocationsDataGridView.Size = New System.Drawing.Size(321, 332)
        Me.LocationsDataGridView.TabIndex = 2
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
        'NameDataGridViewTextBoxColumn
        '
        Me.NameDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NameDataGridViewTextBoxColumn.DataPropertyName = "Name"
        Me.NameDataGridViewTextBoxColumn.HeaderText = "Bezeichnung"
        Me.NameDataGridViewTextBoxColumn.Name = "NameDataGridViewTextBoxColumn"
        Me.NameDataGridViewTextBoxColumn.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.NameDataGridViewTextBoxColumn, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 4))
        '
        'CboDisplayMemberDataGridViewTextBoxColumn
        '
        Me.CboDisplayMemberDataGridViewTextBoxColumn.DataPropertyName = "CboDisplayMember"
        Me.CboDisplayMemberDataGridViewTextBoxColumn.HeaderText = "CboDisplayMember"
        Me.CboDisplayMemberDataGridViewTextBoxColumn.Name = "CboDisplayMemberDataGridViewTextBoxColumn"
        Me.CboDisplayMemberDataGridViewTextBoxColumn.ReadOnly = True
        Me.CboDisplayMemberDataGridViewTextBoxColumn.Visible = False
        '
        'CboValueMemberDataGridViewTextBoxColumn
        '
        Me.CboValueMemberDataGridViewTextBoxColumn.DataPropertyName = "CboValueMember"
        Me.CboValueMemberDataGridViewTextBoxColumn.HeaderText = "CboValueMember"
        Me.CboValueMemberDataGridViewTextBoxColumn.Name = "CboValueMemberDataGridViewTextBoxColumn"
        Me.CboValueMemberDataGridViewTextBoxColumn.ReadOnly = True
        Me.CboValueMemberDataGridViewTextBoxColumn.Visible = False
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
        'Nodes1DataGridViewTextBoxColumn
        '
        Me.Nodes1DataGridViewTextBoxColumn.DataPropertyName = "Nodes1"
        Me.Nodes1DataGridViewTextBoxColumn.HeaderText = "Nodes1"
        Me.Nodes1DataGridViewTextBoxColumn.Name = "Nodes1DataGridViewTextBoxColumn"
        Me.Nodes1DataGridViewTextBoxColumn.ReadOnly = True
        Me.Nodes1DataGridViewTextBoxColumn.Visible = False
        '
        'ParentNodeDataGridViewTextBoxColumn
        '
        Me.ParentNodeDataGridViewTextBoxColumn.DataPropertyName = "ParentNode"
        Me.ParentNodeDataGridViewTextBoxColumn.HeaderText = "ParentNode"
        Me.ParentNodeDataGridViewTextBoxColumn.Name = "ParentNodeDataGridViewTextBoxColumn"
        Me.ParentNodeDataGridViewTextBoxColumn.ReadOnly = True
        Me.ParentNodeDataGridViewTextBoxColumn.Visible = False
        '
        'ParentNode1DataGridViewTextBoxColumn
        '
        Me.ParentNode1DataGridViewTextBoxColumn.DataPropertyName = "ParentNode1"
        Me.ParentNode1DataGridViewTextBoxColumn.HeaderText = "ParentNode1"
        Me.ParentNode1DataGridViewTextBoxColumn.Name = "ParentNode1DataGridViewTextBoxColumn"
        Me.ParentNode1DataGridViewTextBoxColumn.ReadOnly = True
        Me.ParentNode1DataGridViewTextBoxColumn.Visible = False
        '
        'LocationsBindingSource
        '
        Me.LocationsBindingSource.DataSource = GetType(Locations)
        '
        'SubLocationsDataGridView
        '
        Me.SubLocationsDataGridView.AllowUserToAddRows = False
        Me.SubLocationsDataGridView.AllowUserToDeleteRows = False
        Me.SubLocationsDataGridView.AllowUserToOrderColumns = True
        Me.SubLocationsDataGridView.AllowUserToResizeRows = False
        Me.SubLocationsDataGridView.AutoGenerateColumns = False
        Me.SubLocationsDataGridView.BackgroundColor = System.Drawing.Color.White
        Me.SubLocationsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SubLocationsDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.KeyDataGridViewTextBoxColumn1, Me.IdDataGridViewTextBoxColumn1, Me.NameDataGridViewTextBoxColumn1, Me.CboDisplayMemberDataGridViewTextBoxColumn1, Me.CboValueMemberDataGridViewTextBoxColumn1, Me.TypeDataGridViewTextBoxColumn1, Me.SubTypeDataGridViewTextBoxColumn1, Me.StatusDataGridViewTextBoxColumn1, Me.LevelDataGridViewTextBoxColumn1, Me.ExpandedDataGridViewCheckBoxColumn1, Me.IconIndexDataGridViewTextBoxColumn1, Me.HasChildrenDataGridViewCheckBoxColumn1, Me.NodesDataGridViewTextBoxColumn1, Me.Nodes1DataGridViewTextBoxColumn1, Me.ParentNodeDataGridViewTextBoxColumn1, Me.ParentNode1DataGridViewTextBoxColumn1})
        Me.TableLayoutPanel1.SetColumnSpan(Me.SubLocationsDataGridView, 3)
        Me.SubLocationsDataGridView.DataSource = Me.SubLocationsBindingSource
        Me.SubLocationsDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SubLocationsDataGridView.Location = New System.Drawing.Point(350, 16)
        Me.SubLocationsDataGridView.Name = "SubLocationsDataGridView"
        Me.SubLocationsDataGridView.ReadOnly = True
        Me.SubLocationsDataGridView.RowHeadersVisible = False
        Me.SubLocationsDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.SubLocationsDataGridView.Size = New System.Drawing.Size(327, 332)
        Me.SubLocationsDataGridView.TabIndex = 3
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
        'NameDataGridViewTextBoxColumn1
        '
        Me.NameDataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NameDataGridViewTextBoxColumn1.DataPropertyName = "Name"
        Me.NameDataGridViewTextBoxColumn1.HeaderText = "Bezeichnung"
        Me.NameDataGridViewTextBoxColumn1.Name = "NameDataGridViewTextBoxColumn1"
        Me.NameDataGridViewTextBoxColumn1.ReadOnly = True
        Me.TxtLabelProvider1.SetTxtLabel3(Me.NameDataGridViewTextBoxColumn1, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 4))
        '
        'CboDisplayMemberDataGridViewTextBoxColumn1
        '
        Me.CboDisplayMemberDataGridViewTextBoxColumn1.DataPropertyName = "CboDisplayMember"
        Me.CboDisplayMemberDataGridViewTextBoxColumn1.HeaderText = "CboDisplayMember"
        Me.CboDisplayMemberDataGridViewTextBoxColumn1.Name = "CboDisplayMemberDataGridViewTextBoxColumn1"
        Me.CboDisplayMemberDataGridViewTextBoxColumn1.ReadOnly = True
        Me.CboDisplayMemberDataGridViewTextBoxColumn1.Visible = False
        '
        'CboValueMemberDataGridViewTextBoxColumn1
        '
        Me.CboValueMemberDataGridViewTextBoxColumn1.DataPropertyName = "CboValueMember"
        Me.CboValueMemberDataGridViewTextBoxColumn1.HeaderText = "CboValueMember"
        Me.CboValueMemberDataGridViewTextBoxColumn1.Name = "CboValueMemberDataGridViewTextBoxColumn1"
        Me.CboValueMemberDataGridViewTextBoxColumn1.ReadOnly = True
        Me.CboValueMemberDataGridViewTextBoxColumn1.Visible = False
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
        'Nodes1DataGridViewTextBoxColumn1
        '
        Me.Nodes1DataGridViewTextBoxColumn1.DataPropertyName = "Nodes1"
        Me.Nodes1DataGridViewTextBoxColumn1.HeaderText = "Nodes1"
        Me.Nodes1DataGridViewTextBoxColumn1.Name = "Nodes1DataGridViewTextBoxColumn1"
        Me.Nodes1DataGridViewTextBoxColumn1.ReadOnly = True
        Me.Nodes1DataGridViewTextBoxColumn1.Visible = False
        '
        'ParentNodeDataGridViewTextBoxColumn1
        '
        Me.ParentNodeDataGridViewTextBoxColumn1.DataPropertyName = "ParentNode"
        Me.ParentNodeDataGridViewTextBoxColumn1.HeaderText = "ParentNode"
        Me.ParentNodeDataGridViewTextBoxColumn1.Name = "ParentNodeDataGridViewTextBoxColumn1"
        Me.ParentNodeDataGridViewTextBoxColumn1.ReadOnly = True
        Me.ParentNodeDataGridViewTextBoxColumn1.Visible = False
        '
        'ParentNode1DataGridViewTextBoxColumn1
        '
        Me.ParentNode1DataGridViewTextBoxColumn1.DataPropertyName = "ParentNode1"
        Me.ParentNode1DataGridViewTextBoxColumn1.HeaderText = "ParentNode1"
        Me.ParentNode1DataGridViewTextBoxColumn1.Name = "ParentNode1DataGridViewTextBoxColumn1"
        Me.ParentNode1DataGridViewTextBoxColumn1.ReadOnly = True
        Me.ParentNode1DataGridViewTextBoxColumn1.Visible = False
        '
        'SubLocationsBindingSource
        '
        Me.SubLocationsBindingSource.DataSource = GetType(Locations)
        '
        'lblSubLocations
        '
        Me.lblSubLocations.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblSubLocations, 3)
        Me.lblSubLocations.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubLocations.Location = New System.Drawing.Point(350, 0)
        Me.lblSubLocations.Name = "lblSubLocations"
        Me.lblSubLocations.Size = New System.Drawing.Size(88, 13)
        Me.lblSubLocations.TabIndex = 1
        Me.lblSubLocations.Text = "Sub-Standorte"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.lblSubLocations, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 3))
        '
        'cmdNew
        '
        Me.cmdNew.Location = New System.Drawing.Point(3, 354)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(75, 23)
        Me.cmdNew.TabIndex = 4
        Me.cmdNew.Text = "&Neu"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdNew, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 5))
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'cmdEdit
        '
        Me.cmdEdit.Location = New System.Drawing.Point(112, 354)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(75, 23)
        Me.cmdEdit.TabIndex = 5
        Me.cmdEdit.Text = "&Aendern"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdEdit, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 8))
        Me.cmdEdit.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Location = New System.Drawing.Point(221, 354)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(75, 23)
        Me.cmdDelete.TabIndex = 6
        Me.cmdDelete.Text = "&Löschen"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdDelete, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 6))
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdNewSub
        '
        Me.cmdNewSub.Location = New System.Drawing.Point(350, 354)
        Me.cmdNewSub.Name = "cmdNewSub"
        Me.cmdNewSub.Size = New System.Drawing.Size(75, 23)
        Me.cmdNewSub.TabIndex = 7
        Me.cmdNewSub.Text = "N&eu"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdNewSub, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 9))
        Me.cmdNewSub.UseVisualStyleBackColor = True
        '
        'cmdEditSub
        '
        Me.cmdEditSub.Location = New System.Drawing.Point(459, 354)
        Me.cmdEditSub.Name = "cmdEditSub"
        Me.cmdEditSub.Size = New System.Drawing.Size(62, 23)
        Me.cmdEditSub.TabIndex = 8
        Me.cmdEditSub.Text = "Aen&dern"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdEditSub, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 11))
        Me.cmdEditSub.UseVisualStyleBackColor = True
        '
        'cmdDeleteSub
        '
        Me.cmdDeleteSub.Location = New System.Drawing.Point(568, 354)
        Me.cmdDeleteSub.Name = "cmdDeleteSub"
        Me.cmdDeleteSub.Size = New System.Drawing.Size(62, 23)
        Me.cmdDeleteSub.TabIndex = 9
        Me.cmdDeleteSub.Text = "Lö&schen"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.cmdDeleteSub, New Ixtelix.TextTranslation.Component.TxtLabelKey(90, 10))
        Me.cmdDeleteSub.UseVisualStyleBackColor = True
        '
        'TxtLabelProvider1
        '
        Me.TxtLabelProvider1.ProductNumber = 25
        '
        'ControlLocations
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ControlLocations"
        Me.Size = New System.Drawing.Size(680, 380)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.LocationsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LocationsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubLocationsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubLocationsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents lblLocations As System.Windows.Forms.Label
    Private WithEvents LocationsDataGridView As System.Windows.Forms.DataGridView
    Private WithEvents SubLocationsDataGridView As System.Windows.Forms.DataGridView
    Private WithEvents lblSubLocations As System.Windows.Forms.Label
    Private WithEvents cmdNew As System.Windows.Forms.Button
    Private WithEvents cmdEdit As System.Windows.Forms.Button
    Private WithEvents cmdDelete As System.Windows.Forms.Button
    Private WithEvents cmdNewSub As System.Windows.Forms.Button
    Private WithEvents cmdEditSub As System.Windows.Forms.Button
    Private WithEvents cmdDeleteSub As System.Windows.Forms.Button
    Private WithEvents LocationsBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents SubLocationsBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents TxtLabelProvider1 As Ixtelix.TextTranslation.Component.TxtLabelProvider
    Private WithEvents KeyDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents IdDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents NameDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents CboDisplayMemberDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents CboValueMemberDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents TypeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents SubTypeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents StatusDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents LevelDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents ExpandedDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents IconIndexDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents HasChildrenDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents NodesDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Nodes1DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents ParentNodeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents ParentNode1DataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents KeyDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents IdDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents NameDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents CboDisplayMemberDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents CboValueMemberDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents TypeDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents SubTypeDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents StatusDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents LevelDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents ExpandedDataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents IconIndexDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents HasChildrenDataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents NodesDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Nodes1DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents ParentNodeDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents ParentNode1DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
