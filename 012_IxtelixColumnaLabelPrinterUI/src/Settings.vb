' Provides a COM-visible WinForms settings panel for label printing, exposed through the Interop
' Forms Toolkit pattern and the ISettings interface. Construction creates the PrintLabel object
' and raises Load, which fills the printer and font lists and locks the panel. Assigning
' Application then runs LoadSettings, which unlocks the panel for demo licences and fills the
' controls from PrintLabel's stored settings. The host later calls SaveSettings, which validates
' the inputs and writes them back through the same PrintLabel, returning 0 or a negative code. The
' fields _currentFont and _currentFontSize hold the last accepted values so the Leave handlers can
' restore them.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.ComponentModel.Design.Serialization
Imports System.Security.Permissions
Imports Ixtelix.Columna.Api
Imports System.Resources
Imports Ixtelix.Columna.Dal        'AnlDataSet
Imports Ixtelix.TextTranslation     'GetLabelsMessages
Imports Ixtelix.Utilities

<ComClass(Settings.ClassId, Settings.InterfaceId, Settings.EventsId)>
<ProgId("Columna.LabelPrinterSettings"), ComVisible(True)>
Public Class Settings
    Implements ISettings
    ''' <summary>
    ''' Runs the designer setup, then creates the PrintLabel that every settings read and write goes
    ''' through.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Instantiate a new PrintLabel class
        _printLabel = New PrintLabel()

        ' Add any initialization after the InitializeComponent() call.
        Me.OnCreateControl()
    End Sub

    Private _printLabel As PrintLabel

    ''' <summary>
    ''' Passes the Application through to the shared PrintLabel instance; assigning a non-null value
    ''' immediately loads the stored settings into the controls, while assigning Nothing loads
    ''' nothing.
    ''' </summary>
    Public Property Application As Api.Application
        Get
            Return _printLabel.Application
        End Get
        Set(value As Api.Application)
            _printLabel.Application = value

            If value IsNot Nothing Then
                LoadSettings()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reports the user's choice in the print-labels check box, not whether the panel itself is
    ''' unlocked.
    ''' </summary>
    Public ReadOnly Property IsActivated As Boolean
        Get
            Return cbxPrintLabels.Checked
        End Get
    End Property

    Private _labelPrintingActivated As Boolean
    ''' <summary>
    ''' Setting True only enables the print-labels check box; the other controls stay as they are
    ''' until that box is toggled. Setting False disables the check box and every control handled by
    ''' EnableAllControls.
    ''' </summary>
    Public Property LabelPrintingActivated As Boolean
        Get
            Return _labelPrintingActivated
        End Get
        Set(value As Boolean)
            _labelPrintingActivated = value

            cbxPrintLabels.Enabled = value

            If value = False Then
                EnableAllControls(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last accepted font name and font size text, captured in LoadSettings and in the Leave
    ''' handlers and used to undo empty or invalid entries.
    ''' </summary>
    Private _currentFont As String
    Private _currentFontSize As String

#Region "Interop Forms Toolkit"

    Public Const ClassId As String = "9FC0CA07-5C7A-457C-9005-68B68E5C0213"
    Public Const InterfaceId As String = "2BFAA37B-74E0-4CCC-A27C-0ED6AF2FA0D8"
    Public Const EventsId As String = "B0B16C02-28A2-4FCB-A79F-1C83C456A0B3"
    ''' <summary>
    ''' Passed as text to the COM registration helpers; its meaning lies in those helpers.
    ''' </summary>
    Private Const BitmapId As Int32 = 101

#Region "ComRegistration Methods"

    ''' <summary>
    ''' Called by the COM registration tools when the assembly is registered, so the class becomes
    ''' available as a control to COM hosts.
    ''' </summary>
    <ComRegisterFunction(), EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Sub Register(t As Type)
        ComRegistration.RegisterControl(t, BitmapId.ToString)
    End Sub

    <ComUnregisterFunction(), EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Sub Unregister(t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub

    <ComRegFileGenFunction(), EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Function RegFileGen(t As Type, customCodeBasePath As String) As String
        Return ComRegistration.RegFileGenControl(t, customCodeBasePath, BitmapId.ToString)
    End Function

#End Region

#Region " InteropUserControl Events "

    Public Event Click()
    Public Event DblClick()

    Private Sub InteropUserControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent Click()
    End Sub

    Private Sub InteropUserControl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent DblClick()
    End Sub

#End Region

#Region " InteropUserControl Control Properties "

    ''' <summary>
    ''' Shadowed so that Visible is exposed on the COM interface; it simply forwards to the base
    ''' control.
    ''' </summary>
    Public Shadows Property Visible() As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Visible = Value
        End Set
    End Property

    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' COM hosts work with integer OLE colours, so the getter and setter convert between that
    ''' integer and a .NET Color.
    ''' </summary>
    Public Property ForegroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.ForeColor)
        End Get
        Set(ByVal Value As Integer)
            MyBase.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    Public Property BackgroundColor() As Integer
        Get
            Return ActiveXControlHelpers.GetOleColorFromColor(MyBase.BackColor)
        End Get
        Set(ByVal Value As Integer)
            MyBase.BackColor = ActiveXControlHelpers.GetColorFromOleColor(Value)
        End Set
    End Property

    ''' <summary>
    ''' Always returns Nothing. Assigning an image shows a notice and clears the base image, so the
    ''' control never carries a background image.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property BackgroundImage() As Image
        Get
            Return Nothing
        End Get
        Set(ByVal Value As Image)
            If Value IsNot Nothing Then
                MsgBox("Setting the background image of an Interop UserControl is not supported, please use a PictureBox instead.", MsgBoxStyle.Information)
            End If
            MyBase.BackgroundImage = Nothing
        End Set
    End Property

    Public Overrides Sub Refresh()
        MyBase.Refresh()
    End Sub

    Private Sub UserControl_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        ActiveXControlHelpers.HandleFocus(Me)
    End Sub

    <SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Focus tracking for a hosted ActiveX control: WM_SETFOCUS is turned into an Enter event,
        ' because the host does not deliver the usual focus notifications.
        If m.Msg = ActiveXControlHelpers.WM_SETFOCUS Then
            ' If we're getting the WM_SETFOCUS, raise an Enter event
            MyBase.OnEnter(New EventArgs())
        ElseIf m.Msg = ActiveXControlHelpers.WM_PARENTNOTIFY AndAlso _
          (m.WParam.ToInt32() = ActiveXControlHelpers.WM_LBUTTONDOWN OrElse m.WParam.ToInt32() = ActiveXControlHelpers.WM_RBUTTONDOWN) Then
            'The UserControl will never raise the Focus Events if a Child Control Receives focus during a user initiated mouse click.
            'Therefore if We get a WM_PARENTNOTIFY and the UserControls Window Handle w
            If Not Me.ContainsFocus Then
                MyBase.OnEnter(New EventArgs())
            End If
        ElseIf m.Msg = ActiveXControlHelpers.WM_DESTROY Then
            ' When the host destroys the window, the managed control is disposed as well, except
            ' when it is already disposing or the handle is only being recreated, where the
            ' control must survive.
            If Not IsDisposed AndAlso Not Disposing AndAlso Not RecreatingHandle Then
                Me.Dispose()
            End If
        End If

        ' Pass the message to the default message handler
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Every child control added to the panel gets ValidationHandler attached, so leaving any child
    ''' can trigger the panel's own Leave and validation events.
    ''' </summary>
    Private Sub InteropUserControl_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        ActiveXControlHelpers.WireUpHandlers(e.Control, AddressOf ValidationHandler)
    End Sub

    Friend Sub ValidationHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Acts only once focus has left the whole panel. It raises Leave and then, if
        ' CausesValidation is set, Validating; a cancel sends focus back to the active child, and
        ' otherwise Validated follows.
        If Not Me.ContainsFocus Then
            MyBase.OnLeave(e)
            If Me.CausesValidation Then
                Dim args As New CancelEventArgs()
                MyBase.OnValidating(args)
                If args.Cancel AndAlso Me.ActiveControl IsNot Nothing Then
                    Me.ActiveControl.Focus()
                Else
                    MyBase.OnValidated(e)
                End If
            End If
        End If
    End Sub

#End Region

#End Region

    Private Sub Settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The product number and file suffix are set on GetLabelsMessages before any GetLabel
        ' call, so every following lookup uses them; each call also receives the control's current
        ' designer text.
        GetLabelsMessages.ProductNumber = 25
        GetLabelsMessages.FileNameSuffix = "lblprinter"
        Me.cbxPrintLabels.Text = GetLabelsMessages.GetLabel(3, 1, Me.cbxPrintLabels.Text)
        Me.gbSettings.Text = GetLabelsMessages.GetLabel(3, 2, Me.gbSettings.Text)
        Me.lblLabelPrinter.Text = GetLabelsMessages.GetLabel(3, 3, Me.lblLabelPrinter.Text)
        Me.cbxEditSQLStatement.Text = GetLabelsMessages.GetLabel(3, 10, Me.cbxEditSQLStatement.Text)
        Me.rbPortrait.Text = GetLabelsMessages.GetLabel(3, 4, Me.rbPortrait.Text)
        Me.rbLandscape.Text = GetLabelsMessages.GetLabel(3, 5, Me.rbLandscape.Text)
        Me.lblFont.Text = GetLabelsMessages.GetLabel(3, 6, Me.lblFont.Text)
        Me.lblFontSize.Text = GetLabelsMessages.GetLabel(3, 7, Me.lblFontSize.Text)
        Me.cmdGenerateStandardSQL.Text = GetLabelsMessages.GetLabel(3, 11, Me.cmdGenerateStandardSQL.Text)
        Me.cmdTestSQL.Text = GetLabelsMessages.GetLabel(3, 12, Me.cmdTestSQL.Text)
        Me.lblDistanceFromLeftBorder.Text = GetLabelsMessages.GetLabel(3, 8, Me.lblDistanceFromLeftBorder.Text)
        Me.lblNumberOfPrints.Text = GetLabelsMessages.GetLabel(3, 9, Me.lblNumberOfPrints.Text)

        LoadPrinters(Me.cboPrinters)
        LoadFonts(Me.cboFont)
        ' Preselects the fifth entry of the designer-defined size list before any stored size is
        ' loaded.
        Me.cboFontSize.SelectedIndex = 4

        ' Starts locked: the setter disables the check box and all setting controls until
        ' LoadSettings unlocks them.
        LabelPrintingActivated = False
    End Sub

    ''' <summary>
    ''' Toggling printing on or off enables or disables the setting controls together; the SQL text
    ''' box is not among them.
    ''' </summary>
    Private Sub cbxPrintLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxPrintLabels.CheckedChanged
        If Me.cbxPrintLabels.Checked Then
            EnableAllControls(True)
        Else
            EnableAllControls(False)
        End If
    End Sub

    Private Sub cbxEditSQLStatement_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxEditSQLStatement.CheckedChanged
        ' The SQL text box is editable only while the edit check box is ticked.
        Me.txtSQLStatement.Enabled = Me.cbxEditSQLStatement.Checked
    End Sub

    ''' <summary>
    ''' This handler and the next keep portrait and landscape mutually exclusive by clearing the
    ''' other button whenever one becomes checked.
    ''' </summary>
    Private Sub rbPortrait_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbPortrait.CheckedChanged
        If rbPortrait.Checked = True Then
            Me.rbLandscape.Checked = False
        End If
    End Sub

    Private Sub rbLandscape_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbLandscape.CheckedChanged
        If rbLandscape.Checked = True Then
            Me.rbPortrait.Checked = False
        End If
    End Sub

    Private Sub cmdGenerateStandardSQL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGenerateStandardSQL.Click
        ' Replaces any typed SQL with PrintLabel's standard statement.
        Me.txtSQLStatement.Text = _printLabel.GetStandardSQLStatement
    End Sub

    Private Sub cmdTestSQL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdTestSQL.Click
        Try

            ' The check is a lowercase substring test on the trimmed text, so "select" anywhere in
            ' the statement passes; without it, message 1 is shown and the test stops.
            If Me.txtSQLStatement.Text.ToLower.Trim.Contains("select") = False Then
                GetLabelsMessages.GetMsg(1)
                Exit Sub
            End If
            ' A missing "anl_str" only produces message 2; the statement is still tested.
            If Me.txtSQLStatement.Text.ToLower.Contains("anl_str") = False Then
                GetLabelsMessages.GetMsg(2)
            End If

            ' Message 3 appears only when the test returns True; any exception during the checks
            ' or the test is shown as message 4 with the exception text.
            If AnlDataSet.GetInstance.TestSqlStatement(Me.txtSQLStatement.Text) = True Then
                GetLabelsMessages.GetMsg(3)
            End If
        Catch ex As Exception
            GetLabelsMessages.GetMsg(4, ex.Message)
        End Try
    End Sub

    Private Sub cboFontSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFontSize.Leave
        ' Validates the size when focus leaves the box: empty text or rejected input falls back to
        ' _currentFontSize, and only accepted text becomes the new _currentFontSize.
        If Me.cboFontSize.Text = "" Then
            Me.cboFontSize.Text = _currentFontSize
        ElseIf IsNumeric(Me.cboFontSize.Text) = False Then
            GetLabelsMessages.GetMsg(5, "1", "")
            Me.cboFontSize.Text = _currentFontSize
        ElseIf Math.Round(CDbl(Me.cboFontSize.Text)) < 1 Or Math.Round(CDbl(Me.cboFontSize.Text)) > 1638 Then
            GetLabelsMessages.GetMsg(6, "1", "")
            Me.cboFontSize.Text = _currentFontSize
        Else
            _currentFontSize = Me.cboFontSize.Text
        End If
    End Sub

    Private Sub cboFont_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFont.Leave
        ' An empty font box is restored to the last accepted font; any other text is accepted here
        ' without being checked against the list.
        If Me.cboFont.Text = "" Then
            Me.cboFont.Text = _currentFont
        Else
            _currentFont = Me.cboFont.Text
        End If
    End Sub
#Region "Helper Functions"

    ''' <summary>
    ''' Enables or disables the setting controls as a group. The print-labels check box and the SQL
    ''' text box are not included; their state is managed elsewhere.
    ''' </summary>
    Private Sub EnableAllControls(ByVal enable As Boolean)
        Me.cboPrinters.Enabled = enable
        Me.rbPortrait.Enabled = enable
        Me.rbLandscape.Enabled = enable
        Me.cboFont.Enabled = enable
        Me.cboFontSize.Enabled = enable
        Me.nudDistanceFromLeftBorder.Enabled = enable
        Me.nudNumberOfPrints.Enabled = enable
        Me.cbxEditSQLStatement.Enabled = enable
        Me.cmdGenerateStandardSQL.Enabled = enable
        Me.cmdTestSQL.Enabled = enable
    End Sub

    ''' <summary>
    ''' Returns the first missing input in fixed order: printer -4, font -1, font size -2, SQL text
    ''' -3, and 0 when all are present. SaveSettings passes a nonzero code straight back to the
    ''' caller.
    ''' </summary>
    Private Function AllValuesEntered() As Integer
        If Me.cboPrinters.SelectedItem Is Nothing OrElse Me.cboPrinters.Text = "" Then
            Return -4
        ElseIf Me.cboFont.SelectedItem Is Nothing OrElse Me.cboFont.Text = "" Then
            Return -1
        ElseIf Me.cboFontSize.SelectedItem Is Nothing OrElse Me.cboFontSize.Text = "" Then
            Return -2
        ElseIf Me.txtSQLStatement.Text = "" Then
            Return -3
        Else
            Return 0
        End If
    End Function

    Private Sub LoadPrinters(ByVal cboPrinters As ComboBox)
        cboPrinters.Items.Clear()

        ' Lists the installed printer names, so a saved printer can be selected again only if it
        ' is still installed.
        For Each printer In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            cboPrinters.Items.Add(printer)
        Next
    End Sub

    Private Sub LoadFonts(ByVal cboFont As ComboBox)
        cboFont.Items.Clear()

        For Each family In System.Drawing.FontFamily.Families
            cboFont.Items.Add(family.Name)
        Next
    End Sub

#End Region

    Private Sub LoadSettings()
        ' Application must be assigned first, because the licence check below reads from it.
        If Application Is Nothing Then
            Throw New InvalidOperationException("Application is not initialized!")
        End If

        ' A demo licence mode or demo licence sets the backing field directly, so the setter's
        ' disabling does not run and only the check box is unlocked. For other licences, the flag
        ' keeps whatever value it already had.
        If (Application.LicenseMode = Api.LicenseMode.Demo Or Application.LicReaderManager.License.IsDemoVersion) Then
            Me._labelPrintingActivated = True
            Me.cbxPrintLabels.Enabled = True
        Else
            Me.cbxPrintLabels.Enabled = False
        End If
        If Me.LabelPrintingActivated Then 'Panel is enabled
            Me.Cursor = Cursors.WaitCursor

            Try
                ' Loading the check box raises CheckedChanged when its value changes, which
                ' enables or disables the remaining controls.
                Me.cbxPrintLabels.Checked = _printLabel.GetSetting(Of Boolean)("PrintLabels", False)
                If Me.cboPrinters.Items.Count > 0 Then
                    ' If the stored printer name is not in the list, SelectedItem stays Nothing
                    ' and the system default printer name is tried instead; with no printers
                    ' installed, no printer is selected.
                    Me.cboPrinters.SelectedItem = _printLabel.LoadLongText("Printer")
                    If Me.cboPrinters.SelectedItem Is Nothing Then
                        Me.cboPrinters.SelectedItem = New System.Drawing.Printing.PrinterSettings().PrinterName
                    End If
                End If
                Me.rbPortrait.Checked = Not _printLabel.GetSetting(Of Boolean)("Landscape", False)
                Me.rbLandscape.Checked = _printLabel.GetSetting(Of Boolean)("Landscape", False)
                Me.cboFont.SelectedItem = _printLabel.GetSetting(Of String)("Font", "Arial")
                If IsNothing(cboFont.SelectedItem) Then
                    ' Falls back to the system default font when the stored font is not installed.
                    cboFont.SelectedItem = SystemFonts.DefaultFont.Name
                End If
                _currentFont = Me.cboFont.Text
                ' The size is set through Text, so a stored value is shown even if it is not one
                ' of the list entries; the result is captured as the restore value for
                ' cboFontSize_Leave.
                Me.cboFontSize.Text = _printLabel.GetSetting(Of String)("FontSize", "12")
                _currentFontSize = Me.cboFontSize.Text
                ' NumericUpDown.Value throws when a stored number lies outside the control's
                ' range; any exception is rethrown after the cursor is reset.
                Me.nudDistanceFromLeftBorder.Value = _printLabel.GetSetting(Of Decimal)("DistanceFromLeftBorder", 1)
                Me.nudNumberOfPrints.Value = _printLabel.GetSetting(Of Integer)("NumberOfPrints", 1)
                Me.txtSQLStatement.Text = _printLabel.LoadLongText("SQLStatement")
                ' An empty stored statement is replaced with the standard SQL so the box never
                ' starts blank.
                If Me.txtSQLStatement.Text = "" Then
                    Me.txtSQLStatement.Text = _printLabel.GetStandardSQLStatement
                End If
            Catch ex As Exception
                Throw
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    <DispId(4)>
    Public Function SaveSettings() As Integer Implements ISettings.SaveSettings
        If Application Is Nothing Then
            Throw New InvalidOperationException("Application is not initialized!")
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Try
            ' The print-labels flag is written first, so it is saved even if validation below
            ' fails and the other values are left unchanged.
            _printLabel.SetSetting(Of Boolean)("PrintLabels", Me.cbxPrintLabels.Checked)

            If Me.cbxPrintLabels.Checked = True Then
                Dim RC As Integer
                RC = AllValuesEntered()
                ' A nonzero validation code is returned before anything else is written.
                If RC <> 0 Then
                    Return RC
                End If
                _printLabel.SaveLongText("Printer", Me.cboPrinters.SelectedItem.ToString())
                _printLabel.SetSetting(Of Boolean)("Landscape", Me.rbLandscape.Checked)
                _printLabel.SetSetting(Of Object)("Font", Me.cboFont.SelectedItem)
                _printLabel.SetSetting(Of String)("FontSize", Me.cboFontSize.Text)
                _printLabel.SetSetting(Of Decimal)("DistanceFromLeftBorder", Me.nudDistanceFromLeftBorder.Value)
                _printLabel.SetSetting(Of Decimal)("NumberOfPrints", Me.nudNumberOfPrints.Value)
                _printLabel.SaveLongText("SQLStatement", Me.txtSQLStatement.Text)
            Else
                ' With printing switched off, only the flag is stored and the remaining settings
                ' keep their previous stored values.
                Return 0
            End If
        Catch ex As Exception
            ' Any exception while writing is turned into the return code -10; the Finally block
            ' still resets the cursor.
            Return -10
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
        Return 0
    End Function
End Class
