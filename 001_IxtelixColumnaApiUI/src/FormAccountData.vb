' Edits one account in a dialog through the embedded ControlAccountData1, which holds the Account
' and SourceAccount values that the form's properties pass through. App must be set by the caller
' after construction. The load handler uses it to lock editing for view-only apps, and saving and
' discarding act on App's PoolAccounts and Accounts tables. The changesSaved flag links the Save
' button to the closing handler, so a close that follows a successful save does not prompt again.
Imports Ixtelix.TextTranslation.GetLabelsMessages
Imports Ixtelix.Data
Imports Ixtelix.Utilities
Public Class FormAccountData
    Inherits System.Windows.Forms.Form
    Private anlApp As Api.Application
    Private isAlreadySaved As Boolean
    Private changesSaved As Boolean

    Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Sets shared settings on GetLabelsMessages, so they apply to every later GetMsg lookup,
        ' including the unsaved-changes prompt when the form closes.
        Ixtelix.TextTranslation.GetLabelsMessages.ProductNumber = 25
        Ixtelix.TextTranslation.GetLabelsMessages.FileNameSuffix = ""
        Me.Icon = Utility.GetWindowIcon()
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False

    End Sub
    Property Account As IBaseAccount
        Get
            Return ControlAccountData1.Account
        End Get
        Set(ByVal value As IBaseAccount)
            ControlAccountData1.Account = value
        End Set
    End Property
    Property SourceAccount As IBaseAccount
        Get
            Return ControlAccountData1.SourceAccount
        End Get
        Set(ByVal value As IBaseAccount)
            ControlAccountData1.SourceAccount = value
        End Set
    End Property

    Public Property App As Api.Application
        Get
            Return anlApp
        End Get
        Set(ByVal Value As Api.Application)
            anlApp = Value
        End Set
    End Property


    Private Sub EnableDisableViewOnly()
        If App IsNot Nothing Then
            If App.IsViewOnly Then
                ControlAccountData1.Enabled = False
                cmdSave.Enabled = False
            End If
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If SaveAccounts() Then
            Me.Close()
        End If
    End Sub

    Private Function SaveAccounts() As Boolean
        ' Nothing is written while the account reports errors. In that case the account's Error
        ' text is shown and False keeps the form open for correction.
        If Me.Account.HasErrors = False Then
            'PoolAccount save, da se in Account raises column error
            App.PoolAccounts.Save(False)
            App.Accounts.Save(False)

            Me.changesSaved = True
            Return True
        Else
            MessageBox.Show(ControlAccountData1.Account.Error, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
    End Function

    Private Sub FormAccountData_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Prompts only when the account has changes that were not saved through cmdSave. Yes saves
        ' and cancels the close if saving fails, No discards pending edits in both tables, and
        ' Cancel keeps the form open.
        If Not Me.changesSaved And Me.Account.HasChanges Then
            Select Case GetMsg(563, "")
                Case DialogResult.Cancel
                    e.Cancel = True
                Case DialogResult.Yes
                    If SaveAccounts() = False Then 'kam bei der Speicherung ein Fehler
                        e.Cancel = True
                    End If
                Case DialogResult.No
                    App.PoolAccounts.Cancel()
                    App.Accounts.Cancel()
            End Select
        End If
        ' Reset on every close attempt, including a cancelled one, so a later close checks for
        ' changes again.
        Me.changesSaved = False
    End Sub

    Private Sub FormAccountData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs at load rather than in the constructor because App can only be assigned after New
        ' returns.
        EnableDisableViewOnly()
    End Sub
End Class
