Imports System.Windows.Forms
Imports Application = Ixtelix.Columna.Api.Application
Imports Ixtelix.Columna.LabelPrinter.UI
Imports Xunit

''' <summary>
''' The label settings control (Columna.LabelPrinterSettings) on a form, as the main program shows
''' it: the form is shown first, then the Application is set, which loads the settings.
''' </summary>
Public Class LabelPrinterSettingsTests

    ''' <summary>
    ''' The form is shown before the Application is set, since setting it loads the settings into
    ''' the already visible control.
    ''' </summary>
    Private Shared Function ShowSettings(app As Application) As Form
        ' CreateObject builds the control from its ProgID, and the cast gives access to its
        ' members.
        Dim ctl = CType(CreateObject("Columna.LabelPrinterSettings"), Settings)
        ' The form is sized to the control, which is its only child.
        Dim frm As New Form With {.ClientSize = ctl.Size}
        frm.Controls.Add(ctl)
        frm.Show()
        ctl.Application = app
        Return frm
    End Function

    Private Shared Function SettingsOf(frm As Form) As Settings
        ' The control is the form's only child, hence index 0.
        Return CType(frm.Controls(0), Settings)
    End Function

    <Fact>
    Public Sub SettingsAreSavedAndReadBackIncludingALongSql()
        Dim app = StartApi()
        Dim sql = "SELECT anl_str.astr_inv, anl_str.astr_bez, anl_str.astr_ser FROM anl_str WHERE anl_str.astr_bez <> ''"
        Dim font As String
        Using frm = ShowSettings(app)
            Find(Of CheckBox)(frm, "cbxPrintLabels").Checked = True
            ' PDF must be one of the printers listed for the selection to take.
            Find(Of ComboBox)(frm, "cboPrinters").SelectedItem = "PDF"
            Find(Of RadioButton)(frm, "rbLandscape").Checked = True
            ' The first font is whatever this machine lists, so its text is kept for comparison
            ' after the reload.
            Find(Of ComboBox)(frm, "cboFont").SelectedIndex = 0
            font = Find(Of ComboBox)(frm, "cboFont").Text
            Find(Of ComboBox)(frm, "cboFontSize").SelectedItem = "10"
            Find(Of NumericUpDown)(frm, "nudDistanceFromLeftBorder").Value = 2.5D
            Find(Of NumericUpDown)(frm, "nudNumberOfPrints").Value = 3
            Find(Of TextBox)(frm, "txtSQLStatement").Text = sql
            ' 0 from SaveSettings means every value was accepted.
            Assert.Equal(0, SettingsOf(frm).SaveSettings())
        End Using
        ' SaveSettings only puts the values into AnlProperties, and Save writes them to the
        ' database.
        Assert.True(app.AnlProperties.Save(False))
        ' The SQL is kept in pieces of 50 characters.
        Assert.Equal(sql.Substring(50, 50), app.AnlProperties.GetPropertyValue("SQLStatement1", "", 1, 1))
        ' The first Api is disposed before a second one opens the same database.
        app.Dispose()

        ' A second Api on the same database reads the settings back.
        Dim reread = CType(CreateObject("Columna.Api"), Application)
        ' Unlike StartApi, no new profile folder is made and no user is set, so COLUMNA_PROFILES
        ' still points at the first Api's database.
        reread.ReadLicense()
        reread.ProfileName = "Demo"
        reread.BranchNumber = 1
        reread.ClientNumber = 1
        reread.BusinessYearNr = 1
        Using frm = ShowSettings(reread)
            ' IsActivated comes back from the saved print-labels check box.
            Assert.True(SettingsOf(frm).IsActivated)
            Assert.Equal("PDF", Find(Of ComboBox)(frm, "cboPrinters").SelectedItem)
            Assert.True(Find(Of RadioButton)(frm, "rbLandscape").Checked)
            Assert.False(Find(Of RadioButton)(frm, "rbPortrait").Checked)
            Assert.Equal(font, Find(Of ComboBox)(frm, "cboFont").Text)
            Assert.Equal("10", Find(Of ComboBox)(frm, "cboFontSize").Text)
            Assert.Equal(2.5D, Find(Of NumericUpDown)(frm, "nudDistanceFromLeftBorder").Value)
            Assert.Equal(3D, Find(Of NumericUpDown)(frm, "nudNumberOfPrints").Value)
            Assert.Equal(sql, Find(Of TextBox)(frm, "txtSQLStatement").Text)
            ' The values read back save again without a missing-value code.
            Assert.Equal(0, SettingsOf(frm).SaveSettings())
        End Using
        reread.Dispose()
    End Sub

    <Fact>
    Public Sub SaveSettingsNamesTheFirstMissingValue()
        Dim app = StartApi()
        Using frm = ShowSettings(app)
            Dim settings = SettingsOf(frm)
            ' With label printing off only that flag is saved.
            Find(Of ComboBox)(frm, "cboPrinters").SelectedIndex = -1
            Assert.Equal(0, settings.SaveSettings())
            Find(Of CheckBox)(frm, "cbxPrintLabels").Checked = True
            ' Each step below fills the gap left by the one before and empties the next field, so
            ' each code names one missing value: -4 the printer, -1 the font, -2 the size and -3
            ' the SQL.
            Assert.Equal(-4, settings.SaveSettings())
            Find(Of ComboBox)(frm, "cboPrinters").SelectedItem = "PDF"
            Find(Of ComboBox)(frm, "cboFont").SelectedIndex = -1
            Assert.Equal(-1, settings.SaveSettings())
            Find(Of ComboBox)(frm, "cboFont").SelectedIndex = 0
            Find(Of ComboBox)(frm, "cboFontSize").SelectedIndex = -1
            Assert.Equal(-2, settings.SaveSettings())
            Find(Of ComboBox)(frm, "cboFontSize").SelectedIndex = 0
            Find(Of TextBox)(frm, "txtSQLStatement").Text = ""
            Assert.Equal(-3, settings.SaveSettings())
        End Using
        app.Dispose()
    End Sub

    <Fact>
    Public Sub TheSqlTestRefusesTextWithoutSelectAndPassesTheStandardSql()
        Dim app = StartApi()
        ' This class has no UiTestBase, so it starts the noting of numbered messages itself.
        Dim messages = NoteMessages()
        Try
            Using frm = ShowSettings(app)
                Find(Of CheckBox)(frm, "cbxPrintLabels").Checked = True
                Find(Of TextBox)(frm, "txtSQLStatement").Text = "DELETE FROM anl_str"
                Find(Of Button)(frm, "cmdTestSQL").PerformClick()
                ' A statement without SELECT gets message 1 and no test run.
                Assert.Equal({1}, messages)

                messages.Clear()
                Find(Of Button)(frm, "cmdGenerateStandardSQL").PerformClick()
                Find(Of Button)(frm, "cmdTestSQL").PerformClick()
                ' The generated standard SQL passes and gets message 3.
                Assert.Equal({3}, messages)

                ' Without anl_str it only warns, then tests the statement.
                messages.Clear()
                Find(Of TextBox)(frm, "txtSQLStatement").Text = "SELECT aman_name FROM anl_man"
                Find(Of Button)(frm, "cmdTestSQL").PerformClick()
                ' Without anl_str, message 2 only warns and the test still runs to message 3.
                Assert.Equal({2, 3}, messages)
            End Using
        Finally
            ' In Finally, the answering timer is disposed even when an assertion fails, so it does
            ' not keep running into later tests.
            StopNotingMessages()
        End Try
        app.Dispose()
    End Sub

End Class
