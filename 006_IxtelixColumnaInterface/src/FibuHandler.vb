' Reads and writes the accounting-system connection settings and imports accounts and cost centers
' into the Columna pool, all through one QueryDenormalizer chosen by the fibu type. The
' constructor already calls ReadConnection, which pushes the stored base settings to the query
' first and then the selected business year's connection. The Write methods go the other way and
' copy what the query now holds back into Columna. Imports convert query results to PoolAccounts
' and merge them into App.PoolAccounts, saving once at the end.
Imports Ixtelix.Columna.Api
Imports Ixtelix.ThirdParty.FibuInterface
Imports Ixtelix.ThirdParty.PreInterface

Public Class FibuHandler
    Private ReadOnly _denormalizer As QueryDenormalizer
    Private ReadOnly _app As Application

    Public ReadOnly Property App As Application
        Get
            Return _app
        End Get
    End Property

    Protected ReadOnly Property Denormalizer As QueryDenormalizer
        Get
            Return _denormalizer
        End Get
    End Property


    Public Sub New(app As Application, fibuType As Integer)
        _denormalizer = New QueryDenormalizer(fibuType)
        _app = app
        ' Settings are loaded at construction so FibuIsReady can answer right away; the Boolean
        ' result is discarded here.
        ReadConnection()
    End Sub

    Public Function ReadConnection() As Boolean
        ' Advanced settings are only tried once the base settings were accepted.
        If Not ReadBaseConnection() Then
            Return False
        End If
        Return ReadAdvancedConnection()

    End Function


    Public Function ReadBaseConnection() As Boolean
        Dim fibuCon = New FibuConnection()

        If Not ReadBaseConnectionMirus(fibuCon) Then
            Return False
        End If
        ' True marks a base-only send; QueryDenormalizer also resolves the number-range oid from
        ' this connection, and a later successful ReadAdvancedConnection replaces it.
        Return _denormalizer.SendConnectionSettingsToFibu(fibuCon, True)
    End Function

    Private Function ReadBaseConnectionMirus(ByVal fibuCon As FibuConnection) As Boolean
        If fibuCon Is Nothing Then
            Return False
        End If

        ' Old settings are cleared before the three properties are read; any blank value makes the
        ' whole read fail.
        _app.DeleteOldMirusSettings()

        Dim mirUrl As String = _app.AnlProperties.GetValue("mirus_url", 0, 0, DirectCast(Nothing, String))
        Dim mirUser As String = _app.AnlProperties.GetValue("mirus_username", 0, 0, DirectCast(Nothing, String))
        Dim mirPass As String = _app.AnlProperties.GetValue("mirus_password", 0, 0, DirectCast(Nothing, String))

        If _
            String.IsNullOrWhiteSpace(mirUrl) Or String.IsNullOrWhiteSpace(mirUser) Or
            String.IsNullOrWhiteSpace(mirPass) Then
            Return False
        End If

        With fibuCon

            .WebserviceUrl = mirUrl
            .Username = mirUser
            .Password = mirPass
            ' Only a connection that is not new is saved back with the copied credentials.
            If Not .IsNew Then .Save(False)
        End With
        Return True
    End Function

    Public Sub WriteBaseConnection()
        ' Only the MirusFibuc type is handled; any other fibu type throws NotImplementedException.
        Select Case _denormalizer.FibuType
            Case FibuEnum.MirusFibuc
                Dim connHolder = _denormalizer.GetNewConnectionSettings()
                _app.AnlProperties.AddOrUpdateValue("mirus_url", 0, 0, connHolder.WebserviceUrl)
                _app.AnlProperties.AddOrUpdateValue("mirus_username", 0, 0, connHolder.Username)
                _app.AnlProperties.AddOrUpdateValue("mirus_password", 0, 0, connHolder.Password)
                _app.AnlProperties.Save(False)
            Case Else
                Throw New NotImplementedException()
        End Select

    End Sub

    Public Function ReadAdvancedConnection() As Boolean
        If _app.SelectedBusinessYear Is Nothing Then
            Return False
        End If
        ' Only the year's first connection is used; its credentials are replaced with the stored
        ' base values before it is sent with baseOnly False.
        Dim fibuCon As FibuConnection = _app.SelectedBusinessYear.FibuConnections.FirstOrDefault()
        If fibuCon Is Nothing Then
            Return False
        End If

        If Not ReadBaseConnectionMirus(fibuCon) Then
            Return False
        End If

        Return _denormalizer.SendConnectionSettingsToFibu(fibuCon, False)
    End Function

    ''' <summary>
    ''' Do we really want to write the connection settings (in detail) back to columna?
    ''' </summary>
    ''' <remarks></remarks>

    Public Sub WriteAdvancedConnection()
        If Not FibuIsReady() Then Return

        'Im Grunde reicht es (wenn überhaupt) 
        ' die Settings wegzuschreiben, die wir gesetzt haben. Sonst 
        With _app.SelectedBusinessYear.FibuConnections
            ' At most one entry is removed before the query's settings are added, so a year with a
            ' single connection ends with exactly one.
            If .Count > 0 Then
                .RemoveAt(0)
            End If
            .Save(False)
        End With
        Dim fibuSettings = _denormalizer.GetNewConnectionSettings()
        _app.SelectedBusinessYear.FibuConnections.Add(fibuSettings)
        _app.SelectedBusinessYear.FibuConnections.Save(False)
    End Sub


    Public Function FibuIsReady() As Boolean
        Return _denormalizer.FibuIsReady()
    End Function


    Public Function GetNrKreise() As IEnumerable(Of NNrRange)
        ' may or may not need
        Return _denormalizer.GetNrKreise
    End Function


    Public Function ImportKontos() As Integer()
        Dim exportData As IEnumerable(Of PoolAccount) = _denormalizer.GetKontos()

        Return ImportPoolAccount(exportData, _app.PoolAccounts)
    End Function


    Public Function ImportKostenstellen() As Integer()
        Dim exportData As IEnumerable(Of PoolAccount) = _denormalizer.GetKostenstellen()

        Return ImportPoolAccount(exportData, _app.PoolAccounts)
    End Function


    ''' <summary>
    ''' Returns {imported, updated}, and Nothing input gives {0, 0}. For example, three incoming
    ''' accounts, one outside every account range and one already present by Id and AccountingType,
    ''' give {1, 1}.
    ''' </summary>
    Private Function ImportPoolAccount(importData As IEnumerable(Of PoolAccount),
                                   ByRef columnaData As PoolAccounts) As Integer()
        Dim counterImport = 0
        Dim counterUpdate = 0
        Dim checkAccNr As Boolean

        If importData Is Nothing Then
            Return {counterImport, counterUpdate}
        End If

        Dim ranges = columnaData.Manager.AccountRanges
        Dim hasAccRange = ranges.Count > 0
        Dim foundRange As AccountRange = Nothing
        For Each colAcc As PoolAccount In importData
            ' With no ranges configured every account passes; otherwise CheckAccountRange decides.
            If hasAccRange Then
                checkAccNr = ranges.CheckAccountRange(colAcc, foundRange)
            Else
                checkAccNr = True
            End If


            If Not checkAccNr Then Continue For

            ' An existing entry keeps everything except Balance and Name.
            If columnaData.ItemById(colAcc.Id, colAcc.AccountingType) IsNot Nothing Then
                Dim old As PoolAccount = columnaData.ItemById(colAcc.Id, colAcc.AccountingType)
                old.Balance = colAcc.Balance
                old.Name = colAcc.Name
                counterUpdate += 1
            Else
                columnaData.Add(colAcc)
                counterImport += 1
            End If
        Next
        ' One save covers all additions and updates made in the loop.
        columnaData.Save(False)

        Return {counterImport, counterUpdate}
    End Function

    Public Overridable Function ExportBuchung(ByVal buch As Booking) As Integer
        Return _denormalizer.ExportBuchung(buch)
    End Function


End Class
