' Copies accounts and cost centers from a Topal server session into the Columna application,
' writing them as pool accounts and, when active, also as finance accounts. A call first resolves
' the server from a CES profile through CheckTopalProfile. SetConnection then points anlApp at the
' destination, and Login opens a ManagerNoGUI session on the chosen source client and fiscal year.
' The Convert methods then write each item, both collections are saved, and Logout tears the
' session down. The manager exists only from Login to Logout, while anlApp lives until Dispose.
Imports Ixtelix.Utilities
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports TopalServerAPI

''' <summary>
''' With ClassInterfaceType.None and ComDefaultInterface, COM clients reach this class only through
''' ITopalImport members, and the ProgId lets late-bound clients create it by name.
''' </summary>
<ComVisible(True)>
<ComDefaultInterface(GetType(ITopalImport))>
<ClassInterface(ClassInterfaceType.None)>
<ProgId("Columna.TopalImport")>
<Guid("C8A2986C-A081-4C7E-A1B9-202F822778E4")>
Public Class TopalImport
    Implements IDisposable, ITopalImport

    ''' <summary>
    ''' Destination side, created with the object and kept until Dispose. SetConnection configures
    ''' it, and every Convert method reads and writes its Accounts and PoolAccounts collections.
    ''' </summary>
    Dim anlApp As Api.Application = New Api.Application()
    ''' <summary>
    ''' Source session that stays Nothing except between a Login, which creates it on demand, and
    ''' the Logout that disposes it. GetYear, GetClient and the load calls must therefore run inside
    ''' that window.
    ''' </summary>
    Dim manager As ManagerNoGUI

    ''' <summary>
    ''' COM creation by ProgId needs a public parameterless constructor; fields are set up by their
    ''' initializers.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' FromClient and FromBusinessYear choose the source client and fiscal year by ID right after
    ''' login. ToClient, ToBusinessYear and ProfileName are read only by SetConnection for the
    ''' destination.
    ''' </summary>
    Private _fromClient As Integer
    Public Property FromClient() As Integer Implements ITopalImport.FromClient
        Get
            Return _fromClient
        End Get
        Set(ByVal value As Integer)
            _fromClient = value
        End Set
    End Property

    Private _fromBusinessYear As Integer
    Public Property FromBusinessYear() As Integer Implements ITopalImport.FromBusinessYear
        Get
            Return _fromBusinessYear
        End Get
        Set(value As Integer)
            _fromBusinessYear = value
        End Set
    End Property

    Private _toClientId As Integer
    Public Property ToClient() As Integer Implements ITopalImport.ToClient
        Get
            Return _toClientId
        End Get
        Set(value As Integer)
            _toClientId = value
        End Set
    End Property

    Private _toBusinessYear As Integer
    Public Property ToBusinessYear() As Integer Implements ITopalImport.ToBusinessYear
        Get
            Return _toBusinessYear
        End Get
        Set(value As Integer)
            _toBusinessYear = value
        End Set
    End Property

    Private _profileName As String
    Public Property ProfileName() As String Implements ITopalImport.ProfileName
        Get
            Return _profileName
        End Get
        Set(value As String)
            _profileName = value
        End Set
    End Property

    ''' <summary>
    ''' UserName must not be blank when Login runs; Password is passed through unchecked.
    ''' </summary>
    Private _userName As String
    Public Property UserName() As String Implements ITopalImport.UserName
        Get
            Return _userName
        End Get
        Set(value As String)
            _userName = value
        End Set
    End Property

    Private _password As String
    Public Property Password() As String Implements ITopalImport.Password
        Get
            Return _password
        End Get
        Set(value As String)
            _password = value
        End Set
    End Property

    ''' <summary>
    ''' Overwritten by CheckTopalProfile with the profile's database server name, so a value set by
    ''' the caller does not survive a successful profile check.
    ''' </summary>
    Private _ip As String
    Public Property IP() As String Implements ITopalImport.IP
        Get
            Return _ip
        End Get
        Set(value As String)
            _ip = value
        End Set
    End Property

    ''' <summary>
    ''' Serves as the lookup key for GetTopalProfile and is then replaced with the name of the
    ''' profile actually found.
    ''' </summary>
    Private _topalProfileName As String
    Public Property TopalProfileName() As String Implements ITopalImport.TopalProfileName
        Get
            Return _topalProfileName
        End Get
        Set(value As String)
            _topalProfileName = value
        End Set
    End Property

    ''' <summary>
    ''' Resolves the profile from the CES file and, on success, copies its name and server into
    ''' TopalProfileName and IP. A blank or whitespace path raises ArgumentNullException. A profile
    ''' that is not found returns False and leaves both properties as they were.
    ''' </summary>
    Public Function CheckTopalProfile(cesFile As String) As Boolean Implements ITopalImport.CheckTopalProfile
        If String.IsNullOrWhiteSpace(cesFile) Then
            Throw New System.ArgumentNullException("cesFile")
        End If

        Dim topalDefinition As Ces.Api.CesProfile

        topalDefinition = New Ixtelix.InterfaceTo.TopalConnect().GetTopalProfile(cesFile, TopalProfileName)

        If (topalDefinition IsNot Nothing) Then
            TopalProfileName = topalDefinition.Name
            IP = topalDefinition.DBServerName

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the names of the source's number ranges in the order the manager yields them, or an
    ''' empty array when the profile check fails. It does not call SetConnection, since it only
    ''' reads from the source.
    ''' </summary>
    Function FillNumberRange(ByVal cesFile As String) As String() Implements ITopalImport.FillNumberRange
        Dim val As New List(Of String)()
        If Not CheckTopalProfile(cesFile) Then
            Return val.ToArray()
        End If

        ' The Finally block logs out on every exit from the Try, including the early Return and a
        ' rethrown exception, so no manager is left open after the call.
        Try

            If Not Login(IP, UserName, Password) Then
                Return val.ToArray()
            End If
            manager.LoadNumRanges()

            For Each nrange As INumRange In manager.NumRanges
                val.Add(nrange.Name)
            Next
        Catch ex As Exception
            Throw
        Finally
            Logout()

        End Try

        Return val.ToArray()
    End Function

    ''' <summary>
    ''' Returns -1 when the profile check fails and otherwise the number of accounts and cost
    ''' centers written. isActive decides whether items are also written as finance accounts next to
    ''' the pool accounts, and handle is the owner window for the progress dialog.
    ''' </summary>
    Function ImportAccountsAndCostcenter(cesFile As String, isActive As Boolean, handle As Integer) As Integer Implements ITopalImport.ImportAccountsAndCostcenter
        Dim val As Integer = 0

        Dim status As StatusInfo = Nothing

        If Not Me.CheckTopalProfile(cesFile) Then
            Return -1
        End If

        Try
            ' The destination has to be configured before any Convert method touches anlApp.
            SetConnection()

            If Not Login(IP, UserName, Password) Then
                Return -1
            End If
            manager.LoadAccounts()
            manager.LoadCostCenters()
            If status Is Nothing Then
                status = New StatusInfo()
            End If

            status.Minimum = 0
            ' Progress counts every loaded item, skipped ones included, so the bar ends at its
            ' maximum. Example: 10 accounts with 2 inactive and 5 cost centers with 1 excluded
            ' give a maximum of 15 and a return value of 8 + 4 = 12.
            status.Maximum = manager.Accounts.Count + manager.CostCenters.Count
            status.Value = 0
            ' If showing the dialog owned by the caller's window handle raises Win32Exception, it
            ' is shown without an owner instead.
            Try
                status.Show(New WindowWrapper(handle))
            Catch ex As Win32Exception
                status.Show()
            End Try
            For Each account As Account In manager.Accounts
                status.Value += 1
                status.Refresh()
                If account.IsInactiv Then
                    Continue For
                End If

                ' With isActive the finance account is written first, so ConvertPoolAccounts then
                ' finds it and marks an existing pool account active.
                If isActive Then
                    ConvertAccount(account.Code, account.Name, account.AccTypeFID, account.Balance, account.StartingBalance)
                End If
                ConvertPoolAccounts(account.Code, account.Name, account.AccTypeFID, account.Balance, account.StartingBalance, isActive)
                val += 1
            Next

            For Each costCenter As CostCenter In manager.CostCenters
                status.Value += 1
                status.Refresh()
                ' A cost center is skipped when it is inactive, when the boolean in its cell 12 is
                ' set, or when IsMethod is set.
                If costCenter.IsInactive OrElse (costCenter.Cells(12).BooleanValue Or costCenter.IsMethod) Then
                    Continue For
                End If

                If isActive Then
                    ConvertCostCenter(costCenter.Code, costCenter.IsProject, costCenter.Name)
                End If
                PConvertCostCenter(costCenter.Code, costCenter.IsProject, costCenter.Name, isActive)
                val += 1
            Next

            ' Both collections are saved only after both loops have finished; an exception in
            ' either loop goes to the Catch before any Save call.
            anlApp.Accounts.Save(False)
            anlApp.PoolAccounts.Save(False)

        Catch ex As Exception
            val = -1
            Throw
        Finally

            ' Closing and disposing the dialog and logging out run on every exit path, the early
            ' -1 after a login check included.
            If status IsNot Nothing Then
                status.Close()
            End If
            If status IsNot Nothing Then
                status.Dispose()
            End If
            Logout()
        End Try

        Return val
    End Function

    ''' <summary>
    ''' Searches the fiscal years of manager.Client for a matching ID. It returns Nothing when no
    ''' session is logged in or no year matches, and Login passes that Nothing on to
    ''' SetGlobalFiscalYear.
    ''' </summary>
    Private Function GetYear(ByVal id As Integer) As FiscalYear

        If Not manager.IsLogined Then
            Return Nothing
        End If

        For Each FiscalYear As FiscalYear In manager.Client.FiscalYears

            If FiscalYear.ID = id Then
                Return FiscalYear
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Linear search of manager.Clients by ID, returning Nothing when not logged in or when no
    ''' client matches.
    ''' </summary>
    Private Function GetClient(ByVal id As Integer) As Client

        If Not manager.IsLogined Then
            Return Nothing
        End If

        For Each client As Client In manager.Clients

            If client.ID = id Then
                Return client
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Creates or updates the finance account keyed by accountid. A new account is filled and added
    ''' to anlApp.Accounts, while an existing one is changed between BeginEdit and EndEdit. Type
    ''' codes 1 and 2 map to customer subtypes and 3 and 4 to supplier subtypes. Any other code
    ''' leaves Type and SubType unset on a new account and unchanged on an existing one.
    ''' </summary>
    Private Sub ConvertAccount(ByVal accountid As String,
                               ByVal accountname As String,
                               ByVal accounttype As Integer,
                               ByVal balance As Double,
                               ByVal startingbalance As Double)
        Try
            Dim account As Columna.Api.Account = anlApp.Accounts.ItemById(accountid, Api.AccountingType.Fibu)
            If account Is Nothing Then
                account = New Api.Account()
                account.Id = accountid
                ' Names longer than 50 characters are split: a 65-character name keeps its first
                ' 50 characters in Name and the last 15 in Description. A null name fails here
                ' with NullReferenceException.
                If accountname.Length <= 50 Then
                    account.Name = accountname
                Else
                    account.Name = accountname.Substring(0, 50)
                    account.Description = accountname.Substring(50)
                End If
                account.AccountingType = Api.AccountingType.Fibu

                Select Case accounttype
                    Case 1
                        account.Type = Api.AccountTypes.Customer
                        account.SubType = Api.AccountSubTypes.DebitorCurrentAccount
                        Exit Select
                    Case 2
                        account.Type = Api.AccountTypes.Customer
                        account.SubType = Api.AccountSubTypes.SuspenseAccount
                        Exit Select
                    Case 3
                        account.Type = Api.AccountTypes.Supplier
                        account.SubType = Api.AccountSubTypes.CreditorCurrentAccount
                        Exit Select
                    Case 4
                        account.Type = Api.AccountTypes.Supplier
                        account.SubType = Api.AccountSubTypes.WithholdingTaxHoldingAccount
                        Exit Select
                End Select
                account.SourceAccountNr = accountid
                ' Balance and BalanceBudget both take balance, and the forward and previous-year
                ' balances both take startingbalance.
                account.BalanaceForward = startingbalance
                account.Balance = balance
                account.BalanceBudget = balance
                account.BalanceOfPreviousYear = startingbalance
                anlApp.Accounts.Add(account)
            Else
                account.BeginEdit()
                ' On update, a name of 50 characters or fewer leaves any earlier Description in
                ' place.
                If accountname.Length <= 50 Then
                    account.Name = accountname
                Else
                    account.Name = accountname.Substring(0, 50)
                    account.Description = accountname.Substring(50)
                End If
                account.AccountingType = Api.AccountingType.Fibu

                Select Case accounttype
                    Case 1
                        account.Type = Api.AccountTypes.Customer
                        account.SubType = Api.AccountSubTypes.DebitorCurrentAccount
                        Exit Select
                    Case 2
                        account.Type = Api.AccountTypes.Customer
                        account.SubType = Api.AccountSubTypes.SuspenseAccount
                        Exit Select
                    Case 3
                        account.Type = Api.AccountTypes.Supplier
                        account.SubType = Api.AccountSubTypes.CreditorCurrentAccount
                        Exit Select
                    Case 4
                        account.Type = Api.AccountTypes.Supplier
                        account.SubType = Api.AccountSubTypes.WithholdingTaxHoldingAccount
                        Exit Select
                End Select
                account.SourceAccountNr = accountid
                account.BalanaceForward = startingbalance
                account.Balance = balance
                account.BalanceBudget = balance
                account.BalanceOfPreviousYear = startingbalance
                account.EndEdit()
            End If
        Catch e As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Pool-account counterpart of ConvertAccount, with the same name split, type mapping and
    ''' balances, plus a Status of 1 or 0 that ties it to the finance account.
    ''' </summary>
    Private Sub ConvertPoolAccounts(ByVal poolaccountid As String,
                               ByVal poolaccountname As String,
                               ByVal poolaccounttype As Integer,
                               ByVal balance As Double,
                               ByVal startingbalance As Double,
                               ByVal isActive As Boolean)
        Try
            Dim poolAccount As Columna.Api.PoolAccount = anlApp.PoolAccounts.ItemById(poolaccountid, Api.AccountingType.Fibu)
            If poolAccount Is Nothing Then
                poolAccount = New Api.PoolAccount()
                poolAccount.Id = poolaccountid
                If poolaccountname.Length <= 50 Then
                    poolAccount.Name = poolaccountname
                Else
                    poolAccount.Name = poolaccountname.Substring(0, 50)
                    poolAccount.Description = poolaccountname.Substring(50)
                End If
                poolAccount.AccountingType = Api.AccountingType.Fibu

                Select Case poolaccounttype
                    Case 1
                        poolAccount.Type = Api.AccountTypes.Customer
                        poolAccount.SubType = Api.AccountSubTypes.DebitorCurrentAccount
                        Exit Select
                    Case 2
                        poolAccount.Type = Api.AccountTypes.Customer
                        poolAccount.SubType = Api.AccountSubTypes.SuspenseAccount
                        Exit Select
                    Case 3
                        poolAccount.Type = Api.AccountTypes.Supplier
                        poolAccount.SubType = Api.AccountSubTypes.CreditorCurrentAccount
                        Exit Select
                    Case 4
                        poolAccount.Type = Api.AccountTypes.Supplier
                        poolAccount.SubType = Api.AccountSubTypes.WithholdingTaxHoldingAccount
                        Exit Select
                End Select
                poolAccount.SourceAccountNr = poolaccountid
                poolAccount.BalanaceForward = startingbalance
                poolAccount.Balance = balance
                poolAccount.BalanceBudget = balance
                poolAccount.BalanceOfPreviousYear = startingbalance
                ' A new pool account takes its status from isActive. When active, the finance
                ' account is also written, a second time if the caller already wrote it.
                If isActive Then
                    poolAccount.Status = 1
                    Me.ConvertAccount(poolaccountid, poolaccountname, poolaccounttype, balance, startingbalance)
                Else
                    poolAccount.Status = 0
                End If
                anlApp.PoolAccounts.Add(poolAccount)
            Else
                poolAccount.BeginEdit()
                If poolaccountname.Length <= 50 Then
                    poolAccount.Name = poolaccountname
                Else
                    poolAccount.Name = poolaccountname.Substring(0, 50)
                    poolAccount.Description = poolaccountname.Substring(50)
                End If
                poolAccount.AccountingType = Api.AccountingType.Fibu

                Select Case poolaccounttype
                    Case 1
                        poolAccount.Type = Api.AccountTypes.Customer
                        poolAccount.SubType = Api.AccountSubTypes.DebitorCurrentAccount
                        Exit Select
                    Case 2
                        poolAccount.Type = Api.AccountTypes.Customer
                        poolAccount.SubType = Api.AccountSubTypes.SuspenseAccount
                        Exit Select
                    Case 3
                        poolAccount.Type = Api.AccountTypes.Supplier
                        poolAccount.SubType = Api.AccountSubTypes.CreditorCurrentAccount
                        Exit Select
                    Case 4
                        poolAccount.Type = Api.AccountTypes.Supplier
                        poolAccount.SubType = Api.AccountSubTypes.WithholdingTaxHoldingAccount
                        Exit Select
                End Select
                poolAccount.SourceAccountNr = poolaccountid
                poolAccount.BalanaceForward = startingbalance
                poolAccount.Balance = balance
                poolAccount.BalanceBudget = balance
                poolAccount.BalanceOfPreviousYear = startingbalance
                ' An existing pool account ignores isActive: its status is 1 exactly when a
                ' finance account with the same ID exists, and that account is then refreshed.
                ' Example: with isActive False and no finance account, the status becomes 0.
                Dim outAcc As Columna.Api.Account = anlApp.Accounts.ItemById(poolAccount.Id, Api.AccountingType.Fibu)
                If outAcc Is Nothing Then
                    poolAccount.Status = 0
                Else
                    poolAccount.Status = 1
                    Me.ConvertAccount(poolaccountid, poolaccountname, poolaccounttype, balance, startingbalance)
                End If
                poolAccount.EndEdit()
            End If
        Catch e As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes a cost center as an active finance account, looked up by its code in the same
    ''' collection and key form as accounts. Projects get type Project with no subtype; all
    ''' others get CostCenter.
    ''' </summary>
    Private Sub ConvertCostCenter(ByVal costCenterId As String, ByVal isProject As Boolean, ByVal costCenterName As String)
        Try
            ' Non-projects get subtype FunctionForCostTrueing. The lookup key matches
            ' ConvertAccount's, so a cost-center code equal to an account code updates that same
            ' finance account.
            Dim account As Columna.Api.Account = anlApp.Accounts.ItemById(costCenterId, Api.AccountingType.Fibu)
            If account Is Nothing Then
                account = New Api.Account()
                account.Id = costCenterId
                If costCenterName.Length <= 50 Then
                    account.Name = costCenterName
                Else
                    account.Name = costCenterName.Substring(0, 50)
                    account.Description = costCenterName.Substring(50)
                End If
                If isProject Then
                    account.Type = Api.AccountTypes.Project
                    account.SubType = Api.AccountSubTypes.None
                Else
                    account.Type = Api.AccountTypes.CostCenter
                    account.SubType = Api.AccountSubTypes.FunctionForCostTrueing
                End If
                account.SourceAccountNr = costCenterId
                account.AccountingType = Api.AccountingType.Fibu

                anlApp.Accounts.Add(account)
            Else
                account.BeginEdit()

                ' The name is split at 50 characters as in ConvertAccount, and a shorter name on
                ' update keeps the earlier Description.
                If costCenterName.Length <= 50 Then
                    account.Name = costCenterName
                Else
                    account.Name = costCenterName.Substring(0, 50)
                    account.Description = costCenterName.Substring(50)
                End If
                If isProject Then
                    account.Type = Api.AccountTypes.Project
                    account.SubType = Api.AccountSubTypes.None
                Else
                    account.Type = Api.AccountTypes.CostCenter
                    account.SubType = Api.AccountSubTypes.FunctionForCostTrueing
                End If
                account.SourceAccountNr = costCenterId
                account.AccountingType = Api.AccountingType.Fibu
                account.EndEdit()
            End If
        Catch e As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Pool-account counterpart of ConvertCostCenter, using the same type rules and name split, and
    ''' adding a Status of 1 or 0.
    ''' </summary>
    Private Sub PConvertCostCenter(ByVal costCenterId As String, ByVal isProject As Boolean, ByVal costCenterName As String, ByVal isActive As Boolean)
        Try
            Dim costcenter As Columna.Api.PoolAccount = anlApp.PoolAccounts.ItemById(costCenterId, Api.AccountingType.Fibu)
            If costcenter Is Nothing Then
                costcenter = New Api.PoolAccount()
                costcenter.Id = costCenterId
                If costCenterName.Length <= 50 Then
                    costcenter.Name = costCenterName
                Else
                    costcenter.Name = costCenterName.Substring(0, 50)
                    costcenter.Description = costCenterName.Substring(50)
                End If
                If isProject Then
                    costcenter.Type = Api.AccountTypes.Project
                    costcenter.SubType = Api.AccountSubTypes.None
                Else
                    costcenter.Type = Api.AccountTypes.CostCenter
                    costcenter.SubType = Api.AccountSubTypes.FunctionForCostTrueing
                End If
                costcenter.SourceAccountNr = costCenterId
                costcenter.AccountingType = Api.AccountingType.Fibu

                ' A new entry takes its status from isActive and, when active, also writes the
                ' finance account.
                If isActive Then
                    costcenter.Status = 1
                    Me.ConvertCostCenter(costCenterId, isProject, costCenterName)
                Else
                    costcenter.Status = 0
                End If
                anlApp.PoolAccounts.Add(costcenter)
            Else
                costcenter.BeginEdit()

                If costCenterName.Length <= 50 Then
                    costcenter.Name = costCenterName
                Else
                    costcenter.Name = costCenterName.Substring(0, 50)
                    costcenter.Description = costCenterName.Substring(50)
                End If
                If isProject Then
                    costcenter.Type = Api.AccountTypes.Project
                    costcenter.SubType = Api.AccountSubTypes.None
                Else
                    costcenter.Type = Api.AccountTypes.CostCenter
                    costcenter.SubType = Api.AccountSubTypes.FunctionForCostTrueing
                End If
                costcenter.SourceAccountNr = costCenterId
                costcenter.AccountingType = Api.AccountingType.Fibu
                ' An existing entry ignores isActive and gets status 1 only when a finance account
                ' with the same code exists, which ConvertCostCenter then updates.
                Dim outAcc As Columna.Api.Account = anlApp.Accounts.ItemById(costcenter.Id, Api.AccountingType.Fibu)
                If outAcc Is Nothing Then
                    costcenter.Status = 0
                Else
                    costcenter.Status = 1
                    Me.ConvertCostCenter(costCenterId, isProject, costCenterName)
                End If
                costcenter.EndEdit()
            End If
        Catch e As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Opens a source session and selects the client and fiscal year given by FromClient and
    ''' FromBusinessYear. It either returns True or throws; after three failed attempts it raises an
    ''' exception, so False never comes back from it.
    ''' </summary>
    Private Function Login(ip As String, username As String, password As String) As Boolean

        ' These checks run outside the Try, so they surface as ArgumentException rather than
        ' wrapped; the password is not checked.
        If ip Is Nothing OrElse String.IsNullOrWhiteSpace(ip) Then
            Throw New ArgumentException("Es wurde keine IP oder Servername angegeben.", "ip")
        End If

        If username Is Nothing OrElse String.IsNullOrWhiteSpace(username) Then
            Throw New ArgumentException("Es wurde kein Benutzername angegeben.", "username")
        End If

        ' A manager is created only when none exists, and Logout discards it, so each Login after
        ' a Logout starts with a new session object.
        If manager Is Nothing Then
            manager = New ManagerNoGUI()
        End If

        Dim returnValue As Boolean = False

        Dim mess As String = ""

        Dim counter As Integer = 0

        Try

            returnValue = manager.Login(ip, username, password, mess)
            counter += 1
            ' Retry trace: the first attempt sets counter to 1, and two retries raise it to 3. The
            ' next failed check sees 3 > 2 and throws the last server message, making three
            ' attempts in all. Each retry logs the failed session out first.
            While Not returnValue

                If counter > 2 Then
                    Throw New InvalidOperationException(mess)
                End If
                manager.Logout()
                returnValue = manager.Login(ip, username, password, mess)
                counter += 1
            End While

            If returnValue Then

                ' The client is set before the fiscal year because GetYear searches
                ' manager.Client; an ID that matches nothing passes Nothing to the setter.
                manager.SetGlobalClient(GetClient(FromClient))
                manager.SetGlobalFiscalYear(GetYear(FromBusinessYear))
            End If

        Catch ex As Exception
            ' Every failure inside the Try, the retry limit included, is rethrown as
            ' InvalidOperationException carrying only the message text; the original exception is
            ' not attached.
            Throw New InvalidOperationException("Login - Error: " & ex.Message)
        End Try

        Return returnValue

    End Function

    ''' <summary>
    ''' Ends and disposes the session and clears manager. It does nothing when manager is already
    ''' Nothing, so Finally blocks and Dispose can both call it.
    ''' </summary>
    Private Sub Logout()
        If manager IsNot Nothing Then
            manager.Logout()
            manager.Dispose()
            manager = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Points anlApp at branch 1 and at the destination client, business year and profile.
    ''' </summary>
    Private Sub SetConnection()
        With anlApp
            .BranchNumber = 1
            .ClientNumber = Me.ToClient
            .BusinessYearNr = Me.ToBusinessYear
            .ProfileName = Me.ProfileName
        End With
    End Sub

#Region "IDisposable Support"
    ''' <summary>
    ''' Set after the first Dispose(Boolean) call so later calls skip the cleanup.
    ''' </summary>
    Private disposedValue As Boolean ' So ermitteln Sie überflüssige Aufrufe.

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(disposing As Boolean)
        ' Managed cleanup runs only on the first call with disposing True: the source session is
        ' logged out before anlApp is disposed.
        If Not Me.disposedValue Then
            If disposing Then
                Logout()
                If anlApp IsNot Nothing Then
                    anlApp.Dispose()
                End If

            End If

        End If
        Me.disposedValue = True
    End Sub

    ' Dieser Code wird von Visual Basic hinzugefügt, um das Objekt richtig zu implementieren, wenn es von einem Benutzer entsorgt wird.
    Public Overloads Sub Dispose() Implements IDisposable.Dispose, ITopalImport.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie Bereinigungscode in Dispose(disposing As Boolean) weiter oben ein.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
