' Lets the user enter one value per year for a manual depreciation method of an asset in a grid,
' and saves those values through the method's manager collection. The method, the asset and the
' value collection come in through bindable properties backed by binding sources. Setting PlanId
' or the Load event then builds a list of existing or newly added entries, one per year from 1 to
' PercentValueOrDuration, and binds it to the grid. Entries entered before a plan exists carry
' plan id -1; UpdatePlanId later moves them to the real plan, and the two delete methods remove
' temporary or plan-specific entries. Cell formatting decides which amount cells are editable,
' validation rejects bad entries and totals that are too high, and OK adds entries with a non-zero
' amount and Id 0 to the manager and saves.
Imports Ixtelix.TextTranslation
Imports Columna.Dal
Imports System.ComponentModel

<DefaultBindingProperty("ManualMethodValues")> _
Public Class ControlManualMethodValues

    ''' <summary>
    ''' Per-year entries built by the load routine, bound to the grid and scanned by OK and the
    ''' delete methods; it stays Nothing until the load or one of the public methods creates it.
    ''' </summary>
    Private ManualMethodValueList As List(Of ManualMethodValue)
    Private Dim _planId As Integer
    ''' <summary>
    ''' Sum of the amount column, recomputed from the grid by CalcTotal.
    ''' </summary>
    Private totAmount As Double
    ''' <summary>
    ''' Set to True after the first completed load; from then on ControlManualMethodValues_Load does
    ''' nothing, so a later PlanId change does not rebuild the grid.
    ''' </summary>
    Private isLoaded As Boolean = False
    ''' <summary>
    ''' Selects which of the asset's residual and initial value pairs apply: "A", "F" or "K". Any
    ''' other character matches no case, so the column is not locked by residual value and no
    ''' initial-value limit is checked.
    ''' </summary>
    Private Dim _Col_setting As Char
    ''' <summary>
    ''' When True, the load reads the temporary plan -1 entries even if a PlanId is set.
    ''' </summary>
    Private Dim _ChangeTemporaryPlanId As Boolean
    Private Dim _cellUnlocked As Boolean = False
    Private Dim _onOpen As Boolean = True



    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Initialisierungen nach dem InitializeComponent()-Aufruf hinzufügen.
        ' Übersetzung der sichtbaren Feldernamen.
        GetLabelsMessages.ProductNumber = 25
        ' ProductNumber and FileNameSuffix are set on the shared GetLabelsMessages before any
        ' GetLabel call below.
        GetLabelsMessages.FileNameSuffix = ""
        lblAssetName.Text = GetLabelsMessages.GetLabel(230, 2, "Werte für Anlage")
        lblDepreciationMethod.Text = GetLabelsMessages.GetLabel(230, 3, "Abschreibungsmethode")
        lblTotals.Text = GetLabelsMessages.GetLabel(230, 7, "Total")
        dgvTxtYear.HeaderText = GetLabelsMessages.GetLabel(230, 4, "Jahr")
        dgvTxtAmount.HeaderText = GetLabelsMessages.GetLabel(230, 5, "Betrag")
    End Sub

    ''' <summary>
    ''' The getter returns Nothing when the binding source holds nothing or holds something other
    ''' than a ManualMethodValues instance, for example the Type object stored by the setter.
    ''' Assigning Nothing stores the type itself, so the binding source keeps its schema without
    ''' data.
    ''' </summary>
    <Category("Data")> _
       <DefaultValue(GetType(ManualMethodValues))> _
       <Browsable(False)> _
       <Bindable(True)> _
       <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
       Public Property ManualMethodValues() As ManualMethodValues
        Get
            If ManualMethodValuesBindingSource.DataSource Is Nothing Then
                Return Nothing
            End If

            If Not TypeOf ManualMethodValuesBindingSource.DataSource Is ManualMethodValues Then
                Return Nothing
            End If

            Return DirectCast(ManualMethodValuesBindingSource.DataSource, ManualMethodValues)
        End Get
        Set(ByVal value As ManualMethodValues)
            If value Is Nothing Then
                ManualMethodValuesBindingSource.DataSource = GetType(ManualMethodValues)
            Else
                ManualMethodValuesBindingSource.DataSource = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as ManualMethodValues. ProzentBetrag decides between percent and amount mode,
    ''' and PercentValueOrDuration gives the number of year rows.
    ''' </summary>
    <Category("Data")> _
      <DefaultValue(GetType(DepreciationMethod))> _
      <Browsable(False)> _
      <Bindable(True)> _
      <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
      Public Property DepreciationMethod() As DepreciationMethod
        Get
            If DepreciationMethodBindingSource.DataSource Is Nothing Then
                Return Nothing
            End If

            If Not TypeOf DepreciationMethodBindingSource.DataSource Is DepreciationMethod Then
                Return Nothing
            End If

            Return DirectCast(DepreciationMethodBindingSource.DataSource, DepreciationMethod)
        End Get
        Set(ByVal value As DepreciationMethod)
            If value Is Nothing Then
                DepreciationMethodBindingSource.DataSource = GetType(DepreciationMethod)
            Else
                DepreciationMethodBindingSource.DataSource = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as ManualMethodValues. The asset supplies the residual values used for locking
    ''' and the initial values used for validation.
    ''' </summary>
    <Category("Data")> _
      <DefaultValue(GetType(Asset))> _
      <Browsable(False)> _
      <Bindable(True)> _
      <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
      Public Property Asset() As Asset
        Get
            If AssetBindingSource.DataSource Is Nothing Then
                Return Nothing
            End If

            If Not TypeOf AssetBindingSource.DataSource Is Asset Then
                Return Nothing
            End If

            Return DirectCast(AssetBindingSource.DataSource, Asset)
        End Get
        Set(ByVal value As Asset)
            If value Is Nothing Then
                AssetBindingSource.DataSource = GetType(Asset)
            Else
                AssetBindingSource.DataSource = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only a changed value triggers a load attempt. Zero means no plan, in which case the load
    ''' works with temporary plan -1 entries.
    ''' </summary>
    <Browsable(False), _
 Bindable(False), _
 DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PlanId() As Integer
        Get
            Return _planId
        End Get
        Set(ByVal value As Integer)
            If _planId <> value Then
                _planId = value
                ControlManualMethodValues_Load()
            End If
        End Set
    End Property

    <Browsable(False), _
    Bindable(False), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Col_setting() As Char
        Get
            Return _Col_setting
        End Get
        Set(ByVal value As Char)
            _Col_setting = value
        End Set
    End Property

    <Browsable(False), _
    Bindable(False), _
    DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property ChangeTemporaryPlanId() As Boolean
        Get
            Return _ChangeTemporaryPlanId
        End Get
        Set(ByVal value As Boolean)
            _ChangeTemporaryPlanId = value
        End Set
    End Property

    Private Property cellUnlocked As Boolean
        Get
            Return _cellUnlocked
        End Get
        Set(value As Boolean)
            _cellUnlocked = value
        End Set
    End Property

    Private Property onOpen As Boolean
        Get
            Return _onOpen
        End Get
        Set(value As Boolean)
            _onOpen = value
        End Set
    End Property

    ''' <summary>
    ''' Delegates to the private overload, which the PlanId setter also calls. Whichever call comes
    ''' first with both the method and the asset set builds the grid.
    ''' </summary>
    Public Sub ControlManualMethodValues_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ControlManualMethodValues_Load()
    End Sub


    ''' <summary>
    ''' True only when a method is set, the manager has no temporary entry (plan -1) for year 1, and
    ''' the local list has not been created yet. Example: on first opening with PlanId 0, no -1
    ''' entry exists for year 1, so the load creates new -1 entries for every year instead of
    ''' looking them up.
    ''' </summary>
    Private Function IsFirstLoad() As Boolean


        If Not Me.DepreciationMethod Is Nothing Then
            If Me.DepreciationMethod.Manager.ManualMethodValues.ItemByPlanIdAndYear(-1, 1) Is Nothing Then
                If ManualMethodValueList Is Nothing Then
                    Return True
                Else
                    Return False
                End If

            Else
                Return False
            End If
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' The column counts as locked when there is no asset, or when the residual value for
    ''' Col_setting is below 0.0001, which treats tiny floating-point rests as zero. Example:
    ''' Col_setting "F" with FibuResidualValue 0 gives True.
    ''' </summary>
    Private Function IsColumnLocked() As Boolean


        If Me.Asset Is Nothing Then
            Return True
        End If

        Select Case Col_setting
            Case "A"
                If Me.Asset.AnbuResidualValue < 0.0001 Then
                    Return True
                End If
            Case "F"
                If Me.Asset.FibuResidualValue < 0.0001 Then
                    Return True
                End If
            Case "K"
                If Me.Asset.BebuResidualValue < 0.0001 Then
                    Return True
                End If
        End Select
        Return False
    End Function


    ''' <summary>
    ''' Scans the amount column (index 1) and returns True if any cell holds zero, is editable and
    ''' the column is not locked, which is the open cell waiting for input. CDbl turns a Nothing
    ''' value into 0.
    ''' </summary>
    Public Function IsCellUnlocked() As Boolean

        For Each row As DataGridViewRow In Me.dgvManualMethodValues.Rows
            For Each Cell As DataGridViewCell In row.Cells
                If Cell.RowIndex >= 0 And Cell.ColumnIndex = 1 Then
                    If CDbl(Cell.Value) = 0 And Cell.ReadOnly = False And Not IsColumnLocked() Then Return True
                End If
            Next
        Next

        Return False

    End Function

    ''' <summary>
    ''' Re-evaluates the whole amount column on every formatting event, not only the cell in e. A
    ''' positive amount becomes green and read-only if column 2 is true, and white and editable
    ''' otherwise. Among zero amounts, only the first one from the top is treated the same way, and
    ''' only while the column is not locked; later zero cells become light gray and read-only.
    ''' Example: amounts 500, 0, 0 with column 2 false leave rows 0 and 1 editable and lock row 2,
    ''' so years are filled in order.
    ''' </summary>
    Private Sub dgvManualMethodValues_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgvManualMethodValues.CellFormatting
        Dim onceUnclocked As Boolean

        If Me.DesignMode Then Return

        onceUnclocked = False
        For Each row As DataGridViewRow In Me.dgvManualMethodValues.Rows
            For Each Cell As DataGridViewCell In row.Cells
                If Cell.ColumnIndex = 1 And Cell.RowIndex >= 0 Then
                    Dim Val1Cell = dgvManualMethodValues.Item(Cell.ColumnIndex, Cell.RowIndex)
                    ' The cell to the right of the amount. Its value is used directly as a Boolean
                    ' condition, so column 2 must hold something convertible to Boolean.
                    Dim Val2Cell = dgvManualMethodValues.Item(Cell.ColumnIndex + 1, Cell.RowIndex)
                    If CDbl(Val1Cell.Value) > 0 And Val1Cell.ColumnIndex = 1 Then
                        If Val2Cell.Value Then
                            Val1Cell.Style.BackColor = Color.Green
                            Val1Cell.ReadOnly = True
                        Else
                            Val1Cell.Style.BackColor = Color.White
                            Val1Cell.ReadOnly = False
                        End If
                    Else
                        ' onceUnclocked marks that the first zero cell has been handled, whether
                        ' it was made green or white.
                        If onceUnclocked = False And Val1Cell.ColumnIndex = 1 And IsColumnLocked() = False Then
                            If Val2Cell.Value Then
                                Val1Cell.Style.BackColor = Color.Green
                                Val1Cell.ReadOnly = True
                                onceUnclocked = True
                            Else
                                Val1Cell.Style.BackColor = Color.White
                                Val1Cell.ReadOnly = False
                                onceUnclocked = True
                            End If
                        Else
                            Val1Cell.Style.BackColor = Color.LightGray
                            Val1Cell.ReadOnly = True
                        End If
                    End If


                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Keeps the total box in step with committed changes to the amount column.
    ''' </summary>
    Private Sub dgvManualMethodValues_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvManualMethodValues.CellValueChanged
        If e.ColumnIndex = 1 AndAlso e.RowIndex >= 0 Then
            CalcTotal()
        End If

    End Sub


    ''' <summary>
    ''' Checks only editable amount cells. Empty, non-numeric and negative entries are rejected,
    ''' then the column total is checked.
    ''' </summary>
    Private Sub dgvManualMethodValues_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvManualMethodValues.CellValidating
        Try
            Dim lblError As String = GetLabelsMessages.GetLabel(230, 8, "Falsche Eingabe")
            If e.RowIndex >= 0 And e.ColumnIndex = 1 Then
                Dim ValCell As DataGridViewCell = dgvManualMethodValues.Item(e.ColumnIndex, e.RowIndex)
                If ValCell.ReadOnly = False Then
                    If String.IsNullOrEmpty(e.FormattedValue.ToString()) Then
                        MessageBox.Show(GetLabelsMessages.GetLabel(230, 9, "Leer ist nicht erlaubt") _
                        , lblError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                        Exit Sub
                    End If
                    Dim enteredValue As Double
                    ' EditedFormattedValue is the text being typed; Value is not committed yet
                    ' while the cell is validating.
                    If Not Double.TryParse(Convert.ToString(ValCell.EditedFormattedValue), enteredValue) Then
                        MessageBox.Show(lblError, lblError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                        Exit Sub
                    End If
                    If enteredValue < 0 Then
                        MessageBox.Show(GetLabelsMessages.GetLabel(230, 10, "Eingabe von Minuswerten ist nicht erlaubt") _
                        , lblError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                        Exit Sub
                    End If
                    ' The edited row contributes its pending text and the other rows their
                    ' committed values, so the check sees the total as it would be after the edit.
                    ' Example: in percent mode with committed 30 and 40 and a third cell being
                    ' changed to 35, the total is 105, which exceeds 100, so the edit is
                    ' cancelled.
                    Dim total As Decimal = 0

                    For i As Integer = 0 To dgvManualMethodValues.RowCount - 1
                        If i = ValCell.RowIndex Then
                            total += Convert.ToDecimal(dgvManualMethodValues.Rows(i).Cells(1).EditedFormattedValue)
                        Else
                            total += Convert.ToDecimal(dgvManualMethodValues.Rows(i).Cells(1).Value)
                        End If
                    Next

                    ' Percent mode limits the total to 100. Amount mode limits it to the asset's
                    ' initial value for Col_setting, and skips the check when there is no asset or
                    ' the setting matches no case.
                    If Me.DepreciationMethod.ProzentBetrag = PercentAmount.Percent Then
                        If total > 100 Then
                            MessageBox.Show(GetLabelsMessages.GetLabel(230, 11, "Prozent darf 100% nicht überschreiten") _
                            , lblError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            e.Cancel = True
                            Exit Sub
                        End If
                    Else
                        If Not Me.Asset Is Nothing Then
                            Select Case Col_setting
                                Case "A"
                                    If Me.Asset.AnbuInitialValue < Convert.ToDouble(total) Then
                                        MessageBox.Show(GetLabelsMessages.GetLabel(230, 12, "Die Summe der erfassten Werte darf nicht") & " " & GetLabelsMessages.GetLabel(230, 13, "grösser als der Anfangswert sein") _
                                        , lblError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        e.Cancel = True
                                        Exit Sub
                                    End If
                                Case "F"
                                    If Me.Asset.FibuInitialValue < Convert.ToDouble(total) Then
                                        MessageBox.Show(GetLabelsMessages.GetLabel(230, 12, "Die Summe der erfassten Werte darf nicht") & " " & GetLabelsMessages.GetLabel(230, 13, "grösser als der Anfangswert sein") _
                                        , lblError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        e.Cancel = True
                                        Exit Sub
                                    End If
                                Case "K"
                                    If Me.Asset.BebuInitialValue < Convert.ToDouble(total) Then
                                        MessageBox.Show(GetLabelsMessages.GetLabel(230, 12, "Die Summe der erfassten Werte darf nicht") & " " & GetLabelsMessages.GetLabel(230, 13, "grösser als der Anfangswert sein") _
                                        , lblError, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        e.Cancel = True
                                        Exit Sub
                                    End If
                            End Select
                        End If
                    End If

                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' When rows exist, focuses the grid, selects the first amount cell and scrolls to it. The
    ''' visibility check matters because FirstDisplayedCell cannot be set to a hidden cell.
    ''' </summary>
    Private Sub dgvManualMethodValues_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvManualMethodValues.DataBindingComplete
        Try
            If dgvManualMethodValues.RowCount > 0 Then
                dgvManualMethodValues.Focus()
                Dim cell As DataGridViewCell = dgvManualMethodValues.Item(1, 0)
                If cell.Visible = True Then
                    cell.Selected = True
                    dgvManualMethodValues.FirstDisplayedCell = cell
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Needs ManualMethodValueList to exist; if no load has run, the For Each on Nothing throws.
    ''' After saving, the dialog result is set to OK before the parent form closes.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click


        For Each MethodValue As ManualMethodValue In Me.ManualMethodValueList

            ' Only entries with a non-zero amount and Id 0 are copied into new manager entries;
            ' entries with zero amount or an Id are left as they are.
            If MethodValue.Amount <> 0 And MethodValue.Id = 0 Then
                ' The manager collection is cast to BindingList(Of ManualMethodValue) so that
                ' AddNew can create and append an item; the cast fails if the collection is not of
                ' that type.
                Dim newMethodValue As ManualMethodValue = CType(Me.DepreciationMethod.Manager.ManualMethodValues, System.ComponentModel.BindingList(Of ManualMethodValue)).AddNew
                newMethodValue.DepreciationMethodId = MethodValue.DepreciationMethodId
                newMethodValue.AssetId = MethodValue.AssetId
                newMethodValue.PlanId = MethodValue.PlanId
                newMethodValue.Year = MethodValue.Year
                newMethodValue.Amount = MethodValue.Amount
            End If
        Next
        Me.DepreciationMethod.Manager.ManualMethodValues.Save(False)
        Me.ParentForm.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ParentForm.Close()
    End Sub

    ''' <summary>
    ''' Only closes the parent form; discarding the manager's pending changes and setting the Cancel
    ''' result is done in Cancel.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.ParentForm.Close()
    End Sub
    ''' <summary>
    ''' Rolls back pending changes through the manager when a method is set, then marks the dialog
    ''' result as Cancel without closing the form.
    ''' </summary>
    Friend Sub Cancel()
        If Not Me.DepreciationMethod Is Nothing Then
            Me.DepreciationMethod.Manager.ManualMethodValues.Cancel()
        End If
        Me.ParentForm.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Moves right through columns 1 to 3 of a row, then to column 1 of the next row. Example with
    ''' 5 rows: (3, 2) gives (1, 3), and (3, 4) returns (3, 4) itself because the last row has no
    ''' next cell.
    ''' </summary>
    Private Function GetNextCell(ByVal columnIndex As Integer, ByVal rowIndex As Integer) As DataGridViewCell
        If columnIndex <> 3 Then
            Return dgvManualMethodValues.Item(columnIndex + 1, rowIndex)
        Else
            If rowIndex <> dgvManualMethodValues.RowCount - 1 Then
                Return dgvManualMethodValues.Item(1, rowIndex + 1)
            Else
                Return dgvManualMethodValues.Item(columnIndex, rowIndex)
            End If
        End If
    End Function


    ''' <summary>
    ''' Adds every amount value that parses as a Double and skips empty or non-numeric ones. In
    ''' percent mode the sum is divided by 100 because the "P" format multiplies by 100: 25 + 30
    ''' gives 0.55, shown as about 55 % depending on culture. Amount mode uses the "N" number
    ''' format. Nothing happens when no method is set.
    ''' </summary>
    Private Sub CalcTotal()
        If Not Me.DepreciationMethod Is Nothing Then
            totAmount = 0
            Dim CellAmount As DataGridViewCell
            Dim val As Double
            For i As Integer = 0 To dgvManualMethodValues.RowCount - 1
                CellAmount = dgvManualMethodValues.Item(1, i)
                If CellAmount.Value IsNot Nothing Then
                    If Double.TryParse(CellAmount.Value.ToString(), val) Then totAmount += val
                End If
            Next

            If Me.DepreciationMethod.ProzentBetrag = PercentAmount.Percent Then
                Me.txtTotalAnbu.Text = (totAmount / 100).ToString("P")
            Else
                Me.txtTotalAnbu.Text = totAmount.ToString("N")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs only outside the designer, with both the method and the asset set, and only once. For
    ''' each year one of four cases picks the entry, then the list is bound and the header and total
    ''' are set.
    ''' </summary>
    Private Sub ControlManualMethodValues_Load()
        If Me.DesignMode Then Return
        If Not Me.DepreciationMethod Is Nothing AndAlso Not Me.Asset Is Nothing Then
            If isLoaded = False Then

                Dim isFirstLoadBool As Boolean = False

                If IsFirstLoad() Then
                    isFirstLoadBool = True
                Else

                    isFirstLoadBool = False
                End If

                If ManualMethodValueList Is Nothing Then
                    ManualMethodValueList = New List(Of ManualMethodValue)
                End If

                For i As Integer = 1 To Me.DepreciationMethod.PercentValueOrDuration
                    Dim existingValue As ManualMethodValue
                    ' A real plan that is not in temporary mode: the entry for plan and year is
                    ' looked up, and a new one is added with those keys if it is missing.
                    If Not Me.PlanId = 0 And Not Me.ChangeTemporaryPlanId Then
                        existingValue = Me.DepreciationMethod.Manager.ManualMethodValues.ItemByPlanIdAndYear(Me.PlanId, i)
                        If existingValue Is Nothing Then
                            existingValue = CType(Me.DepreciationMethod.Manager.ManualMethodValues, System.ComponentModel.BindingList(Of ManualMethodValue)).AddNew
                            existingValue.AssetId = Me.Asset.Id
                            existingValue.DepreciationMethodId = Me.DepreciationMethod.Id
                            existingValue.PlanId = Me.PlanId
                            existingValue.Year = i
                        End If
                    ElseIf Me.ChangeTemporaryPlanId Then
                        ' Temporary mode reuses plan -1 entries; years without one are skipped.
                        existingValue = Me.DepreciationMethod.Manager.ManualMethodValues.ItemByPlanIdAndYear(-1, i)
                    ElseIf isFirstLoadBool Then
                        ' First load without a plan: a new temporary entry with plan -1 is created
                        ' for each year.
                        existingValue = CType(Me.DepreciationMethod.Manager.ManualMethodValues, System.ComponentModel.BindingList(Of ManualMethodValue)).AddNew
                        existingValue.AssetId = Me.Asset.Id
                        existingValue.DepreciationMethodId = Me.DepreciationMethod.Id
                        existingValue.PlanId = -1
                        existingValue.Year = i
                    Else
                        ' Later loads without a plan reuse the existing plan -1 entries.
                        existingValue = Me.DepreciationMethod.Manager.ManualMethodValues.ItemByPlanIdAndYear(-1, i)
                    End If
                    ' Only found or created entries are listed, so the grid can have fewer rows
                    ' than PercentValueOrDuration.
                    If Not existingValue Is Nothing Then
                        ManualMethodValueList.Add(existingValue)
                    End If
                Next

                Me.dgvManualMethodValues.DataSource = ManualMethodValueList
                ' The year column is shaded gray to set it apart from the editable amount column.
                Me.dgvManualMethodValues.Columns("dgvTxtYear").DefaultCellStyle.BackColor = Color.LightGray
                ' The amount header is switched to match percent or amount mode, overriding the
                ' caption set in the constructor.
                If Me.DepreciationMethod().ProzentBetrag = PercentAmount.Percent Then
                    dgvTxtAmount.HeaderText = GetLabelsMessages.GetLabel(230, 6, "Prozent")
                Else
                    dgvTxtAmount.HeaderText = GetLabelsMessages.GetLabel(230, 5, "Betrag")
                End If
                CalcTotal()
                isLoaded = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Moves the manager's temporary plan -1 entries for years 1 to PercentValueOrDuration to the
    ''' current PlanId, then saves. It works on the manager collection directly, so it also finds
    ''' entries that are not in the local list.
    ''' </summary>
    Public Sub UpdatePlanId()
        If Not Me.DepreciationMethod Is Nothing Then
            If ManualMethodValueList Is Nothing Then
                ManualMethodValueList = New List(Of ManualMethodValue)
            End If

            For i As Integer = 1 To Me.DepreciationMethod.PercentValueOrDuration
                Dim existingValue As ManualMethodValue
                existingValue = Me.DepreciationMethod.Manager.ManualMethodValues.ItemByPlanIdAndYear(-1, i)
                If Not existingValue Is Nothing Then
                    existingValue.PlanId = Me.PlanId
                End If
            Next
            Me.DepreciationMethod.Manager.ManualMethodValues.Save(False)
        End If
    End Sub

    ''' <summary>
    ''' Removes plan -1 entries from both the local list and the manager, then saves. The loop runs
    ''' backwards so that RemoveAt does not shift entries not yet visited. Only entries in the local
    ''' list are affected; with no list, nothing is removed but Save still runs.
    ''' </summary>
    Public Sub DeleteTemporaryManualMethodValues()
        If Not Me.DepreciationMethod Is Nothing Then
            If ManualMethodValueList Is Nothing Then
                ManualMethodValueList = New List(Of ManualMethodValue)
            End If

            For i As Integer = ManualMethodValueList.Count - 1 To 0 Step -1
                Dim Element As ManualMethodValue
                Element = ManualMethodValueList(i)
                If Element.PlanId = -1 Then
                    ManualMethodValueList.RemoveAt(i)
                    Me.DepreciationMethod.Manager.ManualMethodValues.Remove(Element)
                End If
            Next
            Me.DepreciationMethod.Manager.ManualMethodValues.Save(False)
        End If

    End Sub

    ''' <summary>
    ''' Same backward removal as DeleteTemporaryManualMethodValues, but for entries whose PlanId
    ''' equals the current PlanId. Example: with PlanId 7, every listed entry of plan 7 is removed
    ''' from the list and the manager before saving.
    ''' </summary>
    Public Sub DeleteManualMethodValuesByPlanId()
        If Not Me.DepreciationMethod Is Nothing Then
            If ManualMethodValueList Is Nothing Then
                ManualMethodValueList = New List(Of ManualMethodValue)
            End If

            For i As Integer = ManualMethodValueList.Count - 1 To 0 Step -1
                Dim Element As ManualMethodValue
                Element = ManualMethodValueList(i)
                If Element.PlanId = PlanId Then
                    ManualMethodValueList.RemoveAt(i)
                    Me.DepreciationMethod.Manager.ManualMethodValues.Remove(Element)
                End If
            Next
            Me.DepreciationMethod.Manager.ManualMethodValues.Save(False)
        End If

    End Sub
End Class
