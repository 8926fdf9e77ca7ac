Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports TopalServerAPI

''' <summary>
''' Writes bookings to the Topal server, exposed to COM like TopalImport. The server side is
''' where entries are written: ToClient and ToBusinessYear pick its client and fiscal year at
''' Login. FromClient, FromBusinessYear and ProfileName belong to the shared contract and are not
''' used here. A failing member returns 0 or False and keeps its reason for ShowLastError.
''' </summary>
<ComVisible(True)>
<ComDefaultInterface(GetType(ITopalExport))>
<ClassInterface(ClassInterfaceType.None)>
<ProgId("Columna.TopalExport")>
<Guid("A6B60CF8-B52B-4B74-B8D0-CFE6A3EACBEC")>
Public Class TopalExport
    Implements IDisposable, ITopalExport

    Private manager As ManagerNoGUI

    Public Property FromClient As Integer Implements ITopalExport.FromClient
    Public Property FromBusinessYear As Integer Implements ITopalExport.FromBusinessYear
    Public Property ToClient As Integer Implements ITopalExport.ToClient
    Public Property ToBusinessYear As Integer Implements ITopalExport.ToBusinessYear
    Public Property ProfileName As String Implements ITopalExport.ProfileName
    Public Property UserName As String Implements ITopalExport.UserName
    Public Property Password As String Implements ITopalExport.Password
    Public Property IP As String Implements ITopalExport.IP
    Public Property TopalProfileName As String Implements ITopalExport.TopalProfileName
    ''' <summary>The number range that gives the document number when ExportBooking gets none.</summary>
    Public Property NumberRangeName As String Implements ITopalExport.NumberRangeName
    Public ReadOnly Property LastError As String = ""

    ''' <summary>
    ''' As TopalImport.CheckTopalProfile: on success TopalProfileName and IP take the found
    ''' profile's name and server.
    ''' </summary>
    Public Function CheckTopalProfile(cesFile As String) As Boolean Implements ITopalExport.CheckTopalProfile
        If String.IsNullOrWhiteSpace(cesFile) Then Throw New ArgumentNullException("cesFile")
        Dim profile = New Ixtelix.InterfaceTo.TopalConnect().GetTopalProfile(cesFile, TopalProfileName)
        If profile Is Nothing Then Return Fail("Das Topal-Profil '" & TopalProfileName & "' fehlt in " & cesFile & ".")
        TopalProfileName = profile.Name
        IP = profile.DBServerName
        Return True
    End Function

    ''' <summary>
    ''' Starts a session on the server's client ToClient and fiscal year ToBusinessYear. Like
    ''' TopalImport it tries up to three times, as a domain login may need a second try.
    ''' </summary>
    Public Function Login(ip As String, username As String, password As String) As Boolean Implements ITopalExport.Login
        Logout()
        manager = New ManagerNoGUI()
        Dim message As String = "", tries = 0
        Do
            tries += 1
        Loop Until manager.Login(ip, username, password, message) OrElse tries = 3
        If Not manager.IsLogined Then
            Logout()
            Return Fail(message)
        End If
        manager.SetGlobalClient(manager.Clients.FirstOrDefault(Function(c) c.ID = ToClient))
        Dim year = manager.Client?.FiscalYears.FirstOrDefault(Function(y) y.ID = ToBusinessYear)
        If year Is Nothing Then
            Logout()
            Return Fail("Mandant " & ToClient & " oder Geschäftsjahr " & ToBusinessYear & " fehlt auf dem Topal-Server.")
        End If
        manager.SetGlobalFiscalYear(year)
        Return True
    End Function

    Public Sub Logout() Implements ITopalExport.Logout
        If manager IsNot Nothing Then
            manager.Logout()
            manager.Dispose()
            manager = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Debits accountNr and credits contraAccountNr with the amount credit (the cost centre goes
    ''' with the debit) and returns the document number, or 0 on failure. docNr 0 takes the next
    ''' number of NumberRangeName. With isCompound the booking joins the existing document docNr;
    ''' otherwise a docNr already on the server is refused.
    ''' </summary>
    Public Function ExportBooking(docNr As Integer, docDate As Date, accountNr As String, contraAccountNr As String, text As String, credit As Decimal,
                                  Optional costCenterCode As String = "", Optional isCompound As Boolean = False) As Integer Implements ITopalExport.ExportBooking
        Try
            Dim debit = New Posting With {.AccountFID = AccountId(accountNr), .Text = text, .Amount = credit,
                                          .CostCenterFID = If(String.IsNullOrEmpty(costCenterCode), 0, CostCenterId(costCenterCode))}
            Dim contra = New Posting With {.AccountFID = AccountId(contraAccountNr), .Text = text, .Amount = -credit}
            manager.LoadTransactions()
            Dim transaction = manager.Transactions.FirstOrDefault(Function(t) t.DocNum = docNr AndAlso docNr > 0)
            If transaction Is Nothing Then
                If docNr <= 0 Then
                    manager.LoadNumRanges()
                    Dim range = manager.NumRanges.FirstOrDefault(Function(r) r.Name = NumberRangeName)
                    If range Is Nothing Then Throw New InvalidOperationException("Der Nummernkreis '" & NumberRangeName & "' fehlt.")
                    docNr = manager.TakeNextDocNum(range)
                End If
                transaction = New Transaction With {.DocNum = docNr, .DocDate = docDate}
            ElseIf Not isCompound Then
                Throw New InvalidOperationException("Der Beleg " & docNr & " existiert bereits.")
            End If
            transaction.Postings.Add(debit)
            transaction.Postings.Add(contra)
            manager.SaveTransaction(transaction)
            Return transaction.DocNum
        Catch ex As Exception
            Fail(ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>The server's id of the active account accNr, or 0 when it is missing or inactive.</summary>
    Public Function CheckAccount(accNr As String) As Integer Implements ITopalExport.CheckAccount
        Try
            Return AccountId(accNr)
        Catch ex As InvalidOperationException
            Fail(ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>The server's id of the active cost centre cosNr, or 0 when it is missing or inactive.</summary>
    Public Function CheckCostCenter(cosNr As String) As Integer Implements ITopalExport.CheckCostCenter
        Try
            Return CostCenterId(cosNr)
        Catch ex As InvalidOperationException
            Fail(ex.Message)
            Return 0
        End Try
    End Function

    Public Sub ShowLastError() Implements ITopalExport.ShowLastError
        If LastError <> "" Then MessageBox.Show(LastError, "Topal", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    Private Function AccountId(accNr As String) As Integer
        Session.LoadAccounts()
        Dim acc = manager.Accounts.FirstOrDefault(Function(a) a.Code = accNr AndAlso Not a.IsInactiv)
        If acc Is Nothing Then Throw New InvalidOperationException("Das Konto '" & accNr & "' fehlt oder ist inaktiv.")
        Return acc.ID
    End Function

    Private Function CostCenterId(cosNr As String) As Integer
        Session.LoadCostCenters()
        Dim cc = manager.CostCenters.FirstOrDefault(Function(c) c.Code = cosNr AndAlso Not c.IsInactive)
        If cc Is Nothing Then Throw New InvalidOperationException("Die Kostenstelle '" & cosNr & "' fehlt oder ist inaktiv.")
        Return cc.ID
    End Function

    Private ReadOnly Property Session As ManagerNoGUI
        Get
            If manager Is Nothing Then Throw New InvalidOperationException("Nicht am Topal-Server angemeldet.")
            Return manager
        End Get
    End Property

    Private Function Fail(message As String) As Boolean
        _LastError = message
        Return False
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose, ITopalExport.Dispose
        Logout()
    End Sub

End Class
