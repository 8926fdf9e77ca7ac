' Opens a FormAccountData dialog to copy, create or edit an account of a Columna Application, and
' keeps the pool accounts in step with the regular accounts. Each public method re-queries
' Accounts and PoolAccounts when an Application is given, then sets the form's App and Account
' before ShowDialog. When a regular account is copied or edited, its pool entry is updated after
' the dialog closes and PoolAccounts is saved.
Imports System.Windows.Forms
Imports Ixtelix.Columna.Api
Imports Ixtelix.Data
Imports Ixtelix.TextTranslation
Imports Ixtelix.TextTranslation.GetLabelsMessages
Imports Ixtelix.Columna
Imports System.Runtime.InteropServices
Imports Ixtelix.Core
<ComVisible(True), ClassInterface(ClassInterfaceType.None), ComDefaultInterface(GetType(IAccountDataManager))> _
<ProgId("Columna.AccountDataManager")> _
<Guid("453352EF-CB57-40B0-9C23-3C77CBDA20B4")> _
Public Class AccountDataManager
    Implements IAccountDataManager

    Public Sub CopyAccount(ByVal anlApp As Columna.Api.Application, ByVal accountKey As String, ByVal isPoolAccounts As Boolean) Implements IAccountDataManager.CopyAccount
        ' Any exception during the copy, including a failed lookup or cast, is caught, and only
        ' its message is shown, so nothing is rethrown to the caller.
        Try
            If anlApp IsNot Nothing Then
                anlApp.Accounts.Requery(True)
                anlApp.PoolAccounts.Requery(True)
            End If
            Using frmAccountData As New FormAccountData
                frmAccountData.Text = GetLabel(79, 18, "Konto kopieren")

                frmAccountData.App = anlApp
                If Not isPoolAccounts Then
                    ' The copy, not the original, becomes the form's Account and is added to
                    ' Accounts; the original stays visible as SourceAccount.
                    Dim account As Columna.Api.Account = CType(anlApp.Accounts.ItemByKey(accountKey).Copy(), Columna.Api.Account)
                    anlApp.Accounts.Add(account)

                    ' The same copy is also entered into PoolAccounts as a PoolAccount with Status
                    ' 1, so the conversion to PoolAccount must succeed for this account.
                    Dim poolAccount As Columna.Api.PoolAccount = CType(account, PoolAccount)
                    poolAccount.Status = 1
                    anlApp.PoolAccounts.Add(poolAccount)

                    frmAccountData.SourceAccount = anlApp.Accounts.ItemByKey(accountKey)
                    frmAccountData.Account = account
                    frmAccountData.ShowDialog()
                    ' After the dialog closes, the values of the account are copied into the pool
                    ' entry and AccountingType is set again before PoolAccounts alone is saved;
                    ' the dialog result is not checked.
                    account.CopyPropertyValues(poolAccount)

                    poolAccount.AccountingType = account.AccountingType
                    anlApp.PoolAccounts.Save(False)
                Else
                    ' For a pool account, the copy is added only to PoolAccounts, and nothing is
                    ' saved in this method.
                    Dim poolAccount As Columna.Api.PoolAccount = CType(anlApp.PoolAccounts.ItemByKey(accountKey).Copy(), Columna.Api.PoolAccount)
                    anlApp.PoolAccounts.Add(poolAccount)
                    frmAccountData.SourceAccount = anlApp.PoolAccounts.ItemByKey(accountKey)
                    frmAccountData.Account = poolAccount
                    frmAccountData.ShowDialog()
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub CreateNewAccount(ByVal anlApp As Columna.Api.Application) Implements IAccountDataManager.CreateNewAccount
        If anlApp IsNot Nothing Then
            anlApp.Accounts.Requery(True)
            anlApp.PoolAccounts.Requery(True)
        End If
        Using frmAccountData As New FormAccountData
            frmAccountData.Text = GetLabel(79, 1, "Konto erfassen")
            frmAccountData.App = anlApp
            ' The new entry always comes from PoolAccounts, never from Accounts.
            frmAccountData.Account = CreateAccount(frmAccountData.App)
            frmAccountData.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the first pool account whose Id is null, empty or whitespace, so a blank row is
    ''' reused; AddNew is called only when no such row exists.
    ''' </summary>
    Private Shared Function CreateAccount(ByRef anlApp As Columna.Api.Application) As Columna.Api.PoolAccount
        Dim account As Columna.Api.PoolAccount
        'Eine vorhandene Zeile im Pool Konten verwenden und die Id ist leer
        account = anlApp.PoolAccounts.FirstOrDefault(Function(itm) String.IsNullOrWhiteSpace(itm.Id))
        If account Is Nothing Then
            account = anlApp.PoolAccounts.AddNew
        End If
        Return account
    End Function

    Public Sub EditAccountData(ByVal anlApp As Columna.Api.Application, ByVal accountKey As String, ByVal isPoolAccounts As Boolean) Implements IAccountDataManager.EditAccountData
        If anlApp IsNot Nothing Then
            anlApp.Accounts.Requery(True)
            anlApp.PoolAccounts.Requery(True)
        End If
        Using frmAccountData As New FormAccountData
            Dim poolAccount As PoolAccount = Nothing
            frmAccountData.Text = GetLabel(79, 1, "Konto erfassen")
            frmAccountData.App = anlApp
            If Not isPoolAccounts Then
                frmAccountData.Account = anlApp.Accounts.ItemByKey(accountKey)
                ' The pool counterpart is looked up by Id and AccountingType before the dialog
                ' opens.
                poolAccount = anlApp.PoolAccounts.ItemById(frmAccountData.Account.Id, frmAccountData.Account.AccountingType)
            Else
                frmAccountData.Account = anlApp.PoolAccounts.ItemByKey(accountKey)
            End If
            ' Id, accounting type, type and subtype are locked while editing, so the Id and
            ' AccountingType used for the pool lookup stay the same in the dialog.
            frmAccountData.ControlAccountData1.txtID.Enabled = False
            frmAccountData.ControlAccountData1.cboAccountingType.Enabled = False

            frmAccountData.ControlAccountData1.cboType.Enabled = False
            frmAccountData.ControlAccountData1.cboSubType.Enabled = False
            frmAccountData.ShowDialog()
            ' Only Name and Description are copied into the pool entry, and then PoolAccounts is
            ' saved; an edited pool account is not saved here.
            If Not isPoolAccounts Then 'Die Pool Konten synchronisieren
                poolAccount.Name = frmAccountData.Account.Name
                poolAccount.Description = frmAccountData.Account.Description
                anlApp.PoolAccounts.Save(False)
            End If
        End Using
    End Sub
End Class
