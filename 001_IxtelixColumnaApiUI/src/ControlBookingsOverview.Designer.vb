<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ControlBookingsOverview
    Inherits System.Windows.Forms.UserControl
    Implements System.ComponentModel.ISupportInitialize 

    
    Private components As System.ComponentModel.IContainer

    
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try 
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose
            End If 
        Finally
            MyBase.Dispose(disposing)
        End Try 
    End Sub

    
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Button8 = New System.Windows.Forms.Button
        Me.Label28 = New System.Windows.Forms.Label
        Me.TextBox23 = New System.Windows.Forms.TextBox
        Me.TextBox22 = New System.Windows.Forms.TextBox
        Me.TextBox21 = New System.Windows.Forms.TextBox
        Me.TextBox20 = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.DocNumDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DocumentDateDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AmountDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DescriptionDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CostCenter = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ContraAccountDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ProfitCenter = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KeyDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IdDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ApplicationDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EventTypeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PeriodDateDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Account = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupNrDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PlanningNrDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BookingTypeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BookedDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EventExecutedNrDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.JournalizedDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MessageSentByEmailDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BookingPostpondDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MutationDateDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ErrorCodeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AccountDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CostTypeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CostCenterDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ProfitCenterDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MethodDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CollectionNrDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FlagsForInterestRateDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FlagsForDelimitationBookingDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IsPossibleToPostDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DepreciationChargeForBebuDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EventLogKeyDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AssetKeyDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.InterfaceKeyDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FibuKeyForDepreciationDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BebuKeyForDepreciationDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OldPlanNrDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NewPlanNrDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EndDateForPlanDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MotherKeyDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CostForImputedInterestDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CostCenterForImputedInterestDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ProfitCenterForImputedInterestDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MethodForImputedInterestDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EventNrDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KeyToAnlDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AttachedFileDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PlanNrForRevisiedDateDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BookingsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Button7 = New System.Windows.Forms.Button
        Me.Label23 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.TxtLabelProvider1 = New Ixtelix.TextTranslation.Component.TxtLabelProvider
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BookingsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(403, 358)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(202, 23)
        Me.Button8.TabIndex = 30
        Me.Button8.Text = "Button8"
        Me.Button8.UseVisualStyleBackColor = true
        '
        'Label28
        '
        Me.Label28.AutoSize = true
        Me.Label28.Location = New System.Drawing.Point(9, 466)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(125, 13)
        Me.Label28.TabIndex = 29
        Me.Label28.Text = "Momentaner Anlagewert:"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.Label28, New Ixtelix.TextTranslation.Component.TxtLabelKey(57, 6))
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(152, 463)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.ReadOnly = true
        Me.TextBox23.Size = New System.Drawing.Size(144, 20)
        Me.TextBox23.TabIndex = 28
        Me.TextBox23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(152, 424)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.ReadOnly = true
        Me.TextBox22.Size = New System.Drawing.Size(144, 20)
        Me.TextBox22.TabIndex = 27
        Me.TextBox22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(152, 391)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.ReadOnly = true
        Me.TextBox21.Size = New System.Drawing.Size(144, 20)
        Me.TextBox21.TabIndex = 26
        Me.TextBox21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(152, 360)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.ReadOnly = true
        Me.TextBox20.Size = New System.Drawing.Size(144, 20)
        Me.TextBox20.TabIndex = 25
        Me.TextBox20.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = true
        Me.Label27.Location = New System.Drawing.Point(9, 447)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(289, 13)
        Me.Label27.TabIndex = 24
        Me.Label27.Text = "----------------------------------------------------------------------------------------------"
        '
        'Label26
        '
        Me.Label26.AutoSize = true
        Me.Label26.Location = New System.Drawing.Point(9, 427)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(92, 13)
        Me.Label26.TabIndex = 23
        Me.Label26.Text = "Wertveränd: total:"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.Label26, New Ixtelix.TextTranslation.Component.TxtLabelKey(57, 5))
        '
        'Label25
        '
        Me.Label25.AutoSize = true
        Me.Label25.Location = New System.Drawing.Point(9, 394)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 13)
        Me.Label25.TabIndex = 22
        Me.Label25.Text = "Abschreibungen total:"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.Label25, New Ixtelix.TextTranslation.Component.TxtLabelKey(57, 4))
        '
        'Label24
        '
        Me.Label24.AutoSize = true
        Me.Label24.Location = New System.Drawing.Point(9, 363)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(77, 13)
        Me.Label24.TabIndex = 18
        Me.Label24.Text = "Ausgangswert:"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.Label24, New Ixtelix.TextTranslation.Component.TxtLabelKey(57, 3))
        '
        'DataGridView1
        '
        Me.DataGridView1.AutoGenerateColumns = false
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DocNumDataGridViewTextBoxColumn, Me.DocumentDateDataGridViewTextBoxColumn, Me.AmountDataGridViewTextBoxColumn, Me.DescriptionDataGridViewTextBoxColumn, Me.CostCenter, Me.ContraAccountDataGridViewTextBoxColumn, Me.ProfitCenter, Me.KeyDataGridViewTextBoxColumn, Me.IdDataGridViewTextBoxColumn, Me.ApplicationDataGridViewTextBoxColumn, Me.EventTypeDataGridViewTextBoxColumn, Me.PeriodDateDataGridViewTextBoxColumn, Me.Account, Me.GroupNrDataGridViewTextBoxColumn, Me.PlanningNrDataGridViewTextBoxColumn, Me.BookingTypeDataGridViewTextBoxColumn, Me.BookedDataGridViewTextBoxColumn, Me.EventExecutedNrDataGridViewTextBoxColumn, Me.JournalizedDataGridViewTextBoxColumn, Me.MessageSentByEmailDataGridViewTextBoxColumn, Me.BookingPostpondDataGridViewTextBoxColumn, Me.MutationDateDataGridViewTextBoxColumn, Me.ErrorCodeDataGridViewTextBoxColumn, Me.AccountDataGridViewTextBoxColumn, Me.CostTypeDataGridViewTextBoxColumn, Me.CostCenterDataGridViewTextBoxColumn, Me.ProfitCenterDataGridViewTextBoxColumn, Me.MethodDataGridViewTextBoxColumn, Me.CollectionNrDataGridViewTextBoxColumn, Me.FlagsForInterestRateDataGridViewTextBoxColumn, Me.FlagsForDelimitationBookingDataGridViewTextBoxColumn, Me.IsPossibleToPostDataGridViewTextBoxColumn, Me.DepreciationChargeForBebuDataGridViewTextBoxColumn, Me.EventLogKeyDataGridViewTextBoxColumn, Me.AssetKeyDataGridViewTextBoxColumn, Me.InterfaceKeyDataGridViewTextBoxColumn, Me.FibuKeyForDepreciationDataGridViewTextBoxColumn, Me.BebuKeyForDepreciationDataGridViewTextBoxColumn, Me.OldPlanNrDataGridViewTextBoxColumn, Me.NewPlanNrDataGridViewTextBoxColumn, Me.EndDateForPlanDataGridViewTextBoxColumn, Me.MotherKeyDataGridViewTextBoxColumn, Me.CostForImputedInterestDataGridViewTextBoxColumn, Me.CostCenterForImputedInterestDataGridViewTextBoxColumn, Me.ProfitCenterForImputedInterestDataGridViewTextBoxColumn, Me.MethodForImputedInterestDataGridViewTextBoxColumn, Me.EventNrDataGridViewTextBoxColumn, Me.KeyToAnlDataGridViewTextBoxColumn, Me.AttachedFileDataGridViewTextBoxColumn, Me.PlanNrForRevisiedDateDataGridViewTextBoxColumn})
        Me.DataGridView1.DataSource = Me.BookingsBindingSource
        Me.DataGridView1.Location = New System.Drawing.Point(3, 121)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(602, 216)
        Me.DataGridView1.TabIndex = 21
        '
        'DocNumDataGridViewTextBoxColumn
        '
        Me.DocNumDataGridViewTextBoxColumn.DataPropertyName = "DocNum"
        Me.DocNumDataGridViewTextBoxColumn.HeaderText = "Beleg"
        Me.DocNumDataGridViewTextBoxColumn.Name = "DocNumDataGridViewTextBoxColumn"
        Me.TxtLabelProvider1.SetTxtLabel3(Me.DocNumDataGridViewTextBoxColumn, New Ixtelix.TextTranslation.Component.TxtLabelKey(113, 1))
        '
        'DocumentDateDataGridViewTextBoxColumn
        '
        Me.DocumentDateDataGridViewTextBoxColumn.DataPropertyName = "DocumentDate"
        Me.DocumentDateDataGridViewTextBoxColumn.HeaderText = "Datum"
        Me.DocumentDateDataGridViewTextBoxColumn.Name = "DocumentDateDataGridViewTextBoxColumn"
        Me.TxtLabelProvider1.SetTxtLabel3(Me.DocumentDateDataGridViewTextBoxColumn, New Ixtelix.TextTranslation.Component.TxtLabelKey(113, 2))
        '
        'AmountDataGridViewTextBoxColumn
        '
        Me.AmountDataGridViewTextBoxColumn.DataPropertyName = "Amount"
        Me.AmountDataGridViewTextBoxColumn.HeaderText = "Betrag"
        Me.AmountDataGridViewTextBoxColumn.Name = "AmountDataGridViewTextBoxColumn"
        Me.TxtLabelProvider1.SetTxtLabel3(Me.AmountDataGridViewTextBoxColumn, New Ixtelix.TextTranslation.Component.TxtLabelKey(113, 3))
        '
        'DescriptionDataGridViewTextBoxColumn
        '
        Me.DescriptionDataGridViewTextBoxColumn.DataPropertyName = "Description"
        Me.DescriptionDataGridViewTextBoxColumn.HeaderText = "Buchungstext"
        Me.DescriptionDataGridViewTextBoxColumn.Name = "DescriptionDataGridViewTextBoxColumn"
        Me.TxtLabelProvider1.SetTxtLabel3(Me.DescriptionDataGridViewTextBoxColumn, New Ixtelix.TextTranslation.Component.TxtLabelKey(113, 4))
        '
        'CostCenter
        '
        Me.CostCenter.DataPropertyName = "CostCenter"
        Me.CostCenter.HeaderText = "Erfolgskto./Kostenart"
        Me.CostCenter.Name = "CostCenter"
        Me.TxtLabelProvider1.SetTxtLabel3(Me.CostCenter, New Ixtelix.TextTranslation.Component.TxtLabelKey(113, 5))
        '
        'ContraAccountDataGridViewTextBoxColumn
        '
        Me.ContraAccountDataGridViewTextBoxColumn.DataPropertyName = "ContraAccount"
        Me.ContraAccountDataGridViewTextBoxColumn.HeaderText = "Bilanzkonto"
        Me.ContraAccountDataGridViewTextBoxColumn.Name = "ContraAccountDataGridViewTextBoxColumn"
        Me.TxtLabelProvider1.SetTxtLabel3(Me.ContraAccountDataGridViewTextBoxColumn, New Ixtelix.TextTranslation.Component.TxtLabelKey(113, 6))
        '
        'ProfitCenter
        '
        Me.ProfitCenter.DataPropertyName = "ProfitCenter"
        Me.ProfitCenter.HeaderText = "Kst/Ktr"
        Me.ProfitCenter.Name = "ProfitCenter"
        Me.TxtLabelProvider1.SetTxtLabel3(Me.ProfitCenter, New Ixtelix.TextTranslation.Component.TxtLabelKey(113, 7))
        '
        'KeyDataGridViewTextBoxColumn
        '
        Me.KeyDataGridViewTextBoxColumn.DataPropertyName = "Key"
        Me.KeyDataGridViewTextBoxColumn.HeaderText = "Key"
        Me.KeyDataGridViewTextBoxColumn.Name = "KeyDataGridViewTextBoxColumn"
        Me.KeyDataGridViewTextBoxColumn.ReadOnly = true
        Me.KeyDataGridViewTextBoxColumn.Visible = false
        '
        'IdDataGridViewTextBoxColumn
        '
        Me.IdDataGridViewTextBoxColumn.DataPropertyName = "Id"
        Me.IdDataGridViewTextBoxColumn.HeaderText = "Id"
        Me.IdDataGridViewTextBoxColumn.Name = "IdDataGridViewTextBoxColumn"
        Me.IdDataGridViewTextBoxColumn.Visible = false
        '
        'ApplicationDataGridViewTextBoxColumn
        '
        Me.ApplicationDataGridViewTextBoxColumn.DataPropertyName = "Application"
        Me.ApplicationDataGridViewTextBoxColumn.HeaderText = "Application"
        Me.ApplicationDataGridViewTextBoxColumn.Name = "ApplicationDataGridViewTextBoxColumn"
        Me.ApplicationDataGridViewTextBoxColumn.ReadOnly = true
        Me.ApplicationDataGridViewTextBoxColumn.Visible = false
        '
        'EventTypeDataGridViewTextBoxColumn
        '
        Me.EventTypeDataGridViewTextBoxColumn.DataPropertyName = "EventType"
        Me.EventTypeDataGridViewTextBoxColumn.HeaderText = "EventType"
        Me.EventTypeDataGridViewTextBoxColumn.Name = "EventTypeDataGridViewTextBoxColumn"
        Me.EventTypeDataGridViewTextBoxColumn.Visible = false
        '
        'PeriodDateDataGridViewTextBoxColumn
        '
        Me.PeriodDateDataGridViewTextBoxColumn.DataPropertyName = "PeriodDate"
        Me.PeriodDateDataGridViewTextBoxColumn.HeaderText = "PeriodDate"
        Me.PeriodDateDataGridViewTextBoxColumn.Name = "PeriodDateDataGridViewTextBoxColumn"
        Me.PeriodDateDataGridViewTextBoxColumn.Visible = false
        '
        'Account
        '
        Me.Account.DataPropertyName = "Account"
        Me.Account.HeaderText = "Account"
        Me.Account.Name = "Account"
        Me.Account.Visible = false
        '
        'GroupNrDataGridViewTextBoxColumn
        '
        Me.GroupNrDataGridViewTextBoxColumn.DataPropertyName = "GroupNr"
        Me.GroupNrDataGridViewTextBoxColumn.HeaderText = "GroupNr"
        Me.GroupNrDataGridViewTextBoxColumn.Name = "GroupNrDataGridViewTextBoxColumn"
        Me.GroupNrDataGridViewTextBoxColumn.Visible = false
        '
        'PlanningNrDataGridViewTextBoxColumn
        '
        Me.PlanningNrDataGridViewTextBoxColumn.DataPropertyName = "PlanningNr"
        Me.PlanningNrDataGridViewTextBoxColumn.HeaderText = "PlanningNr"
        Me.PlanningNrDataGridViewTextBoxColumn.Name = "PlanningNrDataGridViewTextBoxColumn"
        Me.PlanningNrDataGridViewTextBoxColumn.Visible = false
        '
        'BookingTypeDataGridViewTextBoxColumn
        '
        Me.BookingTypeDataGridViewTextBoxColumn.DataPropertyName = "BookingType"
        Me.BookingTypeDataGridViewTextBoxColumn.HeaderText = "BookingType"
        Me.BookingTypeDataGridViewTextBoxColumn.Name = "BookingTypeDataGridViewTextBoxColumn"
        Me.BookingTypeDataGridViewTextBoxColumn.Visible = false
        '
        'BookedDataGridViewTextBoxColumn
        '
        Me.BookedDataGridViewTextBoxColumn.DataPropertyName = "Booked"
        Me.BookedDataGridViewTextBoxColumn.HeaderText = "Booked"
        Me.BookedDataGridViewTextBoxColumn.Name = "BookedDataGridViewTextBoxColumn"
        Me.BookedDataGridViewTextBoxColumn.Visible = false
        '
        'EventExecutedNrDataGridViewTextBoxColumn
        '
        Me.EventExecutedNrDataGridViewTextBoxColumn.DataPropertyName = "EventExecutedNr"
        Me.EventExecutedNrDataGridViewTextBoxColumn.HeaderText = "EventExecutedNr"
        Me.EventExecutedNrDataGridViewTextBoxColumn.Name = "EventExecutedNrDataGridViewTextBoxColumn"
        Me.EventExecutedNrDataGridViewTextBoxColumn.Visible = false
        '
        'JournalizedDataGridViewTextBoxColumn
        '
        Me.JournalizedDataGridViewTextBoxColumn.DataPropertyName = "Journalized"
        Me.JournalizedDataGridViewTextBoxColumn.HeaderText = "Journalized"
        Me.JournalizedDataGridViewTextBoxColumn.Name = "JournalizedDataGridViewTextBoxColumn"
        Me.JournalizedDataGridViewTextBoxColumn.Visible = false
        '
        'MessageSentByEmailDataGridViewTextBoxColumn
        '
        Me.MessageSentByEmailDataGridViewTextBoxColumn.DataPropertyName = "MessageSentByEmail"
        Me.MessageSentByEmailDataGridViewTextBoxColumn.HeaderText = "MessageSentByEmail"
        Me.MessageSentByEmailDataGridViewTextBoxColumn.Name = "MessageSentByEmailDataGridViewTextBoxColumn"
        Me.MessageSentByEmailDataGridViewTextBoxColumn.Visible = false
        '
        'BookingPostpondDataGridViewTextBoxColumn
        '
        Me.BookingPostpondDataGridViewTextBoxColumn.DataPropertyName = "BookingPostpond"
        Me.BookingPostpondDataGridViewTextBoxColumn.HeaderText = "BookingPostpond"
        Me.BookingPostpondDataGridViewTextBoxColumn.Name = "BookingPostpondDataGridViewTextBoxColumn"
        Me.BookingPostpondDataGridViewTextBoxColumn.Visible = false
        '
        'MutationDateDataGridViewTextBoxColumn
        '
        Me.MutationDateDataGridViewTextBoxColumn.DataPropertyName = "MutationDate"
        Me.MutationDateDataGridViewTextBoxColumn.HeaderText = "MutationDate"
        Me.MutationDateDataGridViewTextBoxColumn.Name = "MutationDateDataGridViewTextBoxColumn"
        Me.MutationDateDataGridViewTextBoxColumn.Visible = false
        '
        'ErrorCodeDataGridViewTextBoxColumn
        '
        Me.ErrorCodeDataGridViewTextBoxColumn.DataPropertyName = "ErrorCode"
        Me.ErrorCodeDataGridViewTextBoxColumn.HeaderText = "ErrorCode"
        Me.ErrorCodeDataGridViewTextBoxColumn.Name = "ErrorCodeDataGridViewTextBoxColumn"
        Me.ErrorCodeDataGridViewTextBoxColumn.Visible = false
        '
        'AccountDataGridViewTextBoxColumn
        '
        Me.AccountDataGridViewTextBoxColumn.DataPropertyName = "Account"
        Me.AccountDataGridViewTextBoxColumn.HeaderText = "Account"
        Me.AccountDataGridViewTextBoxColumn.Name = "AccountDataGridViewTextBoxColumn"
        Me.AccountDataGridViewTextBoxColumn.Visible = false
        '
        'CostTypeDataGridViewTextBoxColumn
        '
        Me.CostTypeDataGridViewTextBoxColumn.DataPropertyName = "CostType"
        Me.CostTypeDataGridViewTextBoxColumn.HeaderText = "CostType"
        Me.CostTypeDataGridViewTextBoxColumn.Name = "CostTypeDataGridViewTextBoxColumn"
        Me.CostTypeDataGridViewTextBoxColumn.Visible = false
        '
        'CostCenterDataGridViewTextBoxColumn
        '
        Me.CostCenterDataGridViewTextBoxColumn.DataPropertyName = "CostCenter"
        Me.CostCenterDataGridViewTextBoxColumn.HeaderText = "CostCenter"
        Me.CostCenterDataGridViewTextBoxColumn.Name = "CostCenterDataGridViewTextBoxColumn"
        Me.CostCenterDataGridViewTextBoxColumn.Visible = false
        '
        'ProfitCenterDataGridViewTextBoxColumn
        '
        Me.ProfitCenterDataGridViewTextBoxColumn.DataPropertyName = "ProfitCenter"
        Me.ProfitCenterDataGridViewTextBoxColumn.HeaderText = "ProfitCenter"
        Me.ProfitCenterDataGridViewTextBoxColumn.Name = "ProfitCenterDataGridViewTextBoxColumn"
        Me.ProfitCenterDataGridViewTextBoxColumn.Visible = false
        '
        'MethodDataGridViewTextBoxColumn
        '
        Me.MethodDataGridViewTextBoxColumn.DataPropertyName = "Method"
        Me.MethodDataGridViewTextBoxColumn.HeaderText = "Method"
        Me.MethodDataGridViewTextBoxColumn.Name = "MethodDataGridViewTextBoxColumn"
        Me.MethodDataGridViewTextBoxColumn.Visible = false
        '
        'CollectionNrDataGridViewTextBoxColumn
        '
        Me.CollectionNrDataGridViewTextBoxColumn.DataPropertyName = "CollectionNr"
        Me.CollectionNrDataGridViewTextBoxColumn.HeaderText = "CollectionNr"
        Me.CollectionNrDataGridViewTextBoxColumn.Name = "CollectionNrDataGridViewTextBoxColumn"
        Me.CollectionNrDataGridViewTextBoxColumn.Visible = false
        '
        'FlagsForInterestRateDataGridViewTextBoxColumn
        '
        Me.FlagsForInterestRateDataGridViewTextBoxColumn.DataPropertyName = "FlagsForInterestRate"
        Me.FlagsForInterestRateDataGridViewTextBoxColumn.HeaderText = "FlagsForInterestRate"
        Me.FlagsForInterestRateDataGridViewTextBoxColumn.Name = "FlagsForInterestRateDataGridViewTextBoxColumn"
        Me.FlagsForInterestRateDataGridViewTextBoxColumn.Visible = false
        '
        'FlagsForDelimitationBookingDataGridViewTextBoxColumn
        '
        Me.FlagsForDelimitationBookingDataGridViewTextBoxColumn.DataPropertyName = "FlagsForDelimitationBooking"
        Me.FlagsForDelimitationBookingDataGridViewTextBoxColumn.HeaderText = "FlagsForDelimitationBooking"
        Me.FlagsForDelimitationBookingDataGridViewTextBoxColumn.Name = "FlagsForDelimitationBookingDataGridViewTextBoxColumn"
        Me.FlagsForDelimitationBookingDataGridViewTextBoxColumn.Visible = false
        '
        'IsPossibleToPostDataGridViewTextBoxColumn
        '
        Me.IsPossibleToPostDataGridViewTextBoxColumn.DataPropertyName = "IsPossibleToPost"
        Me.IsPossibleToPostDataGridViewTextBoxColumn.HeaderText = "IsPossibleToPost"
        Me.IsPossibleToPostDataGridViewTextBoxColumn.Name = "IsPossibleToPostDataGridViewTextBoxColumn"
        Me.IsPossibleToPostDataGridViewTextBoxColumn.Visible = false
        '
        'DepreciationChargeForBebuDataGridViewTextBoxColumn
        '
        Me.DepreciationChargeForBebuDataGridViewTextBoxColumn.DataPropertyName = "DepreciationChargeForBebu"
        Me.DepreciationChargeForBebuDataGridViewTextBoxColumn.HeaderText = "DepreciationChargeForBebu"
        Me.DepreciationChargeForBebuDataGridViewTextBoxColumn.Name = "DepreciationChargeForBebuDataGridViewTextBoxColumn"
        Me.DepreciationChargeForBebuDataGridViewTextBoxColumn.Visible = false
        '
        'EventLogKeyDataGridViewTextBoxColumn
        '
        Me.EventLogKeyDataGridViewTextBoxColumn.DataPropertyName = "EventLogKey"
        Me.EventLogKeyDataGridViewTextBoxColumn.HeaderText = "EventLogKey"
        Me.EventLogKeyDataGridViewTextBoxColumn.Name = "EventLogKeyDataGridViewTextBoxColumn"
        Me.EventLogKeyDataGridViewTextBoxColumn.Visible = false
        '
        'AssetKeyDataGridViewTextBoxColumn
        '
        Me.AssetKeyDataGridViewTextBoxColumn.DataPropertyName = "AssetKey"
        Me.AssetKeyDataGridViewTextBoxColumn.HeaderText = "AssetKey"
        Me.AssetKeyDataGridViewTextBoxColumn.Name = "AssetKeyDataGridViewTextBoxColumn"
        Me.AssetKeyDataGridViewTextBoxColumn.Visible = false
        '
        'InterfaceKeyDataGridViewTextBoxColumn
        '
        Me.InterfaceKeyDataGridViewTextBoxColumn.DataPropertyName = "InterfaceKey"
        Me.InterfaceKeyDataGridViewTextBoxColumn.HeaderText = "InterfaceKey"
        Me.InterfaceKeyDataGridViewTextBoxColumn.Name = "InterfaceKeyDataGridViewTextBoxColumn"
        Me.InterfaceKeyDataGridViewTextBoxColumn.Visible = false
        '
        'FibuKeyForDepreciationDataGridViewTextBoxColumn
        '
        Me.FibuKeyForDepreciationDataGridViewTextBoxColumn.DataPropertyName = "FibuKeyForDepreciation"
        Me.FibuKeyForDepreciationDataGridViewTextBoxColumn.HeaderText = "FibuKeyForDepreciation"
        Me.FibuKeyForDepreciationDataGridViewTextBoxColumn.Name = "FibuKeyForDepreciationDataGridViewTextBoxColumn"
        Me.FibuKeyForDepreciationDataGridViewTextBoxColumn.Visible = false
        '
        'BebuKeyForDepreciationDataGridViewTextBoxColumn
        '
        Me.BebuKeyForDepreciationDataGridViewTextBoxColumn.DataPropertyName = "BebuKeyForDepreciation"
        Me.BebuKeyForDepreciationDataGridViewTextBoxColumn.HeaderText = "BebuKeyForDepreciation"
        Me.BebuKeyForDepreciationDataGridViewTextBoxColumn.Name = "BebuKeyForDepreciationDataGridViewTextBoxColumn"
        Me.BebuKeyForDepreciationDataGridViewTextBoxColumn.Visible = false
        '
        'OldPlanNrDataGridViewTextBoxColumn
        '
        Me.OldPlanNrDataGridViewTextBoxColumn.DataPropertyName = "OldPlanNr"
        Me.OldPlanNrDataGridViewTextBoxColumn.HeaderText = "OldPlanNr"
        Me.OldPlanNrDataGridViewTextBoxColumn.Name = "OldPlanNrDataGridViewTextBoxColumn"
        Me.OldPlanNrDataGridViewTextBoxColumn.Visible = false
        '
        'NewPlanNrDataGridViewTextBoxColumn
        '
        Me.NewPlanNrDataGridViewTextBoxColumn.DataPropertyName = "NewPlanNr"
        Me.NewPlanNrDataGridViewTextBoxColumn.HeaderText = "NewPlanNr"
        Me.NewPlanNrDataGridViewTextBoxColumn.Name = "NewPlanNrDataGridViewTextBoxColumn"
        Me.NewPlanNrDataGridViewTextBoxColumn.Visible = false
        '
        'EndDateForPlanDataGridViewTextBoxColumn
        '
        Me.EndDateForPlanDataGridViewTextBoxColumn.DataPropertyName = "EndDateForPlan"
        Me.EndDateForPlanDataGridViewTextBoxColumn.HeaderText = "EndDateForPlan"
        Me.EndDateForPlanDataGridViewTextBoxColumn.Name = "EndDateForPlanDataGridViewTextBoxColumn"
        Me.EndDateForPlanDataGridViewTextBoxColumn.Visible = false
        '
        'MotherKeyDataGridViewTextBoxColumn
        '
        Me.MotherKeyDataGridViewTextBoxColumn.DataPropertyName = "MotherKey"
        Me.MotherKeyDataGridViewTextBoxColumn.HeaderText = "MotherKey"
        Me.MotherKeyDataGridViewTextBoxColumn.Name = "MotherKeyDataGridViewTextBoxColumn"
        Me.MotherKeyDataGridViewTextBoxColumn.Visible = false
        '
        'CostForImputedInterestDataGridViewTextBoxColumn
        '
        Me.CostForImputedInterestDataGridViewTextBoxColumn.DataPropertyName = "CostForImputedInterest"
        Me.CostForImputedInterestDataGridViewTextBoxColumn.HeaderText = "CostForImputedInterest"
        Me.CostForImputedInterestDataGridViewTextBoxColumn.Name = "CostForImputedInterestDataGridViewTextBoxColumn"
        Me.CostForImputedInterestDataGridViewTextBoxColumn.Visible = false
        '
        'CostCenterForImputedInterestDataGridViewTextBoxColumn
        '
        Me.CostCenterForImputedInterestDataGridViewTextBoxColumn.DataPropertyName = "CostCenterForImputedInterest"
        Me.CostCenterForImputedInterestDataGridViewTextBoxColumn.HeaderText = "CostCenterForImputedInterest"
        Me.CostCenterForImputedInterestDataGridViewTextBoxColumn.Name = "CostCenterForImputedInterestDataGridViewTextBoxColumn"
        Me.CostCenterForImputedInterestDataGridViewTextBoxColumn.Visible = false
        '
        'ProfitCenterForImputedInterestDataGridViewTextBoxColumn
        '
        Me.ProfitCenterForImputedInterestDataGridViewTextBoxColumn.DataPropertyName = "ProfitCenterForImputedInterest"
        Me.ProfitCenterForImputedInterestDataGridViewTextBoxColumn.HeaderText = "ProfitCenterForImputedInterest"
        Me.ProfitCenterForImputedInterestDataGridViewTextBoxColumn.Name = "ProfitCenterForImputedInterestDataGridViewTextBoxColumn"
        Me.ProfitCenterForImputedInterestDataGridViewTextBoxColumn.Visible = false
        '
        'MethodForImputedInterestDataGridViewTextBoxColumn
        '
        Me.MethodForImputedInterestDataGridViewTextBoxColumn.DataPropertyName = "MethodForImputedInterest"
        Me.MethodForImputedInterestDataGridViewTextBoxColumn.HeaderText = "MethodForImputedInterest"
        Me.MethodForImputedInterestDataGridViewTextBoxColumn.Name = "MethodForImputedInterestDataGridViewTextBoxColumn"
        Me.MethodForImputedInterestDataGridViewTextBoxColumn.Visible = false
        '
        'EventNrDataGridViewTextBoxColumn
        '
        Me.EventNrDataGridViewTextBoxColumn.DataPropertyName = "EventNr"
        Me.EventNrDataGridViewTextBoxColumn.HeaderText = "EventNr"
        Me.EventNrDataGridViewTextBoxColumn.Name = "EventNrDataGridViewTextBoxColumn"
        Me.EventNrDataGridViewTextBoxColumn.Visible = false
        '
        'KeyToAnlDataGridViewTextBoxColumn
        '
        Me.KeyToAnlDataGridViewTextBoxColumn.DataPropertyName = "KeyToAnl"
        Me.KeyToAnlDataGridViewTextBoxColumn.HeaderText = "KeyToAnl"
        Me.KeyToAnlDataGridViewTextBoxColumn.Name = "KeyToAnlDataGridViewTextBoxColumn"
        Me.KeyToAnlDataGridViewTextBoxColumn.Visible = false
        '
        'AttachedFileDataGridViewTextBoxColumn
        '
        Me.AttachedFileDataGridViewTextBoxColumn.DataPropertyName = "AttachedFile"
        Me.AttachedFileDataGridViewTextBoxColumn.HeaderText = "AttachedFile"
        Me.AttachedFileDataGridViewTextBoxColumn.Name = "AttachedFileDataGridViewTextBoxColumn"
        Me.AttachedFileDataGridViewTextBoxColumn.Visible = false
        '
        'PlanNrForRevisiedDateDataGridViewTextBoxColumn
        '
        Me.PlanNrForRevisiedDateDataGridViewTextBoxColumn.DataPropertyName = "PlanNrForRevisiedDate"
        Me.PlanNrForRevisiedDateDataGridViewTextBoxColumn.HeaderText = "PlanNrForRevisiedDate"
        Me.PlanNrForRevisiedDateDataGridViewTextBoxColumn.Name = "PlanNrForRevisiedDateDataGridViewTextBoxColumn"
        Me.PlanNrForRevisiedDateDataGridViewTextBoxColumn.Visible = false
        '
        'BookingsBindingSource
        '
        Me.BookingsBindingSource.DataSource = GetType(Bookings)
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(530, 92)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 23)
        Me.Button7.TabIndex = 20
        Me.Button7.Text = "Button7"
        Me.Button7.UseVisualStyleBackColor = true
        '
        'Label23
        '
        Me.Label23.AutoSize = true
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(9, 97)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(243, 13)
        Me.Label23.TabIndex = 19
        Me.Label23.Text = "Abschreibungen und Wertveränderungen:"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.Label23, New Ixtelix.TextTranslation.Component.TxtLabelKey(57, 2))
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.RadioButton5)
        Me.GroupBox5.Controls.Add(Me.RadioButton4)
        Me.GroupBox5.Controls.Add(Me.RadioButton3)
        Me.GroupBox5.Controls.Add(Me.ComboBox5)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(602, 83)
        Me.GroupBox5.TabIndex = 17
        Me.GroupBox5.TabStop = false
        Me.GroupBox5.Text = "Abschreibungen und Wertveränderungen"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.GroupBox5, New Ixtelix.TextTranslation.Component.TxtLabelKey(98, 8))
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = true
        Me.RadioButton5.Location = New System.Drawing.Point(360, 56)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(103, 17)
        Me.RadioButton5.TabIndex = 4
        Me.RadioButton5.Text = "Kostenrechnung"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.RadioButton5, New Ixtelix.TextTranslation.Component.TxtLabelKey(136, 5))
        Me.RadioButton5.UseVisualStyleBackColor = true
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = true
        Me.RadioButton4.Location = New System.Drawing.Point(360, 33)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(115, 17)
        Me.RadioButton4.TabIndex = 3
        Me.RadioButton4.Text = "Finanzbuchhaltung"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.RadioButton4, New Ixtelix.TextTranslation.Component.TxtLabelKey(136, 4))
        Me.RadioButton4.UseVisualStyleBackColor = true
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = true
        Me.RadioButton3.Location = New System.Drawing.Point(360, 10)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(123, 17)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.Text = "Anlagenbuchhaltung"
        Me.TxtLabelProvider1.SetTxtLabel1(Me.RadioButton3, New Ixtelix.TextTranslation.Component.TxtLabelKey(136, 3))
        Me.RadioButton3.UseVisualStyleBackColor = true
        '
        'ComboBox5
        '
        Me.ComboBox5.FormattingEnabled = true
        Me.ComboBox5.Items.AddRange(New Object() {"Abschereibungen ", "Budget"})
        Me.ComboBox5.Location = New System.Drawing.Point(9, 29)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(284, 21)
        Me.ComboBox5.TabIndex = 0
        '
        'TxtLabelProvider1
        '
        Me.TxtLabelProvider1.ProductNumber = CType(25,Short)
        '
        'ControlBookingsOverview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.TextBox23)
        Me.Controls.Add(Me.TextBox22)
        Me.Controls.Add(Me.TextBox21)
        Me.Controls.Add(Me.TextBox20)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.GroupBox5)
        Me.Name = "ControlBookingsOverview"
        Me.Size = New System.Drawing.Size(610, 504)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BookingsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(false)
        Me.GroupBox5.PerformLayout
        CType(Me.TxtLabelProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
	Friend WithEvents Button7 As System.Windows.Forms.Button
	Friend WithEvents Label23 As System.Windows.Forms.Label
	Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
	Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
	Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents BookingsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DocNumDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DocumentDateDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AmountDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescriptionDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CostCenter As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContraAccountDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ProfitCenter As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KeyDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IdDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ApplicationDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EventTypeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PeriodDateDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Account As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupNrDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PlanningNrDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BookingTypeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BookedDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EventExecutedNrDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JournalizedDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MessageSentByEmailDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BookingPostpondDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MutationDateDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ErrorCodeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AccountDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CostTypeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CostCenterDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ProfitCenterDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MethodDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CollectionNrDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FlagsForInterestRateDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FlagsForDelimitationBookingDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsPossibleToPostDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DepreciationChargeForBebuDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EventLogKeyDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AssetKeyDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InterfaceKeyDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FibuKeyForDepreciationDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BebuKeyForDepreciationDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OldPlanNrDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NewPlanNrDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EndDateForPlanDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MotherKeyDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CostForImputedInterestDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CostCenterForImputedInterestDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ProfitCenterForImputedInterestDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MethodForImputedInterestDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EventNrDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KeyToAnlDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AttachedFileDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PlanNrForRevisiedDateDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TxtLabelProvider1 As Ixtelix.TextTranslation.Component.TxtLabelProvider

End Class
