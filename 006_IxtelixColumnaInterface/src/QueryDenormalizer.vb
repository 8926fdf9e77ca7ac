' Sits between the Columna side and the accounting-system query. It picks an IQuery implementation
' by fibu type and converts Columna objects to pre-interface types on the way out and back on the
' way in. It shows a message box when a list or booking call returns a non-Ok code. Its one piece
' of state, the number-range oid, is set by SendConnectionSettingsToFibu after the query accepted
' a connection, and ExportBuchung stamps it onto every booking. Exporting before any successful
' send therefore uses the field's default value.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Windows
Imports Ixtelix.Columna.Api
Imports Ixtelix.ThirdParty.FibuInterface
Imports Ixtelix.ThirdParty.PreInterface
Imports NAC = Ixtelix.ThirdParty.PreInterface.NAccount
Imports NBOK = Ixtelix.ThirdParty.PreInterface.NBooking
Imports NNK = Ixtelix.ThirdParty.PreInterface.NNrRange
Imports NRES = Ixtelix.ThirdParty.PreInterface.NResponseCode
Imports NRES2Account = Ixtelix.ThirdParty.PreInterface.NResult(Of System.Collections.Generic.IEnumerable(Of Ixtelix.ThirdParty.PreInterface.NAccount))
Imports NRES2NnrRangeList = Ixtelix.ThirdParty.PreInterface.NResult(Of System.Collections.Generic.IEnumerable(Of Ixtelix.ThirdParty.PreInterface.NNrRange))

Public Class QueryDenormalizer
    Private ReadOnly _fibuType As FibuEnum
    Private ReadOnly _fibuQuery As IQuery
    ''' <summary>
    ''' ExportBuchung returns this instead of the query's value when the query gives no result or a
    ''' non-Ok code.
    ''' </summary>
    Public Shared BUCHUNG_FAILED As Integer = -7


    Public Sub New(fibuType As Integer)
        ' The host's Integer is cast without a range check, so the factory receives whatever
        ' number was passed.
        _fibuType = CType(fibuType, FibuEnum)
        _fibuQuery = QueryFactory.CreateQueryInstance(_fibuType)
    End Sub

    Public ReadOnly Property FibuType As FibuEnum
        Get
            Return _fibuType
        End Get
    End Property

    Public Sub SetupBaseConnection()
        _fibuQuery.SetupBaseConnection()
    End Sub

    Public Function SetupManGjahr() As Boolean
        Return _fibuQuery.SetupManGjahr()
    End Function

    Public Function SendConnectionSettingsToFibu(ByVal fibuConn As FibuConnection, ByVal baseOnly As Boolean) As Boolean
        If fibuConn Is Nothing Then
            Return False
        End If
        Dim nConn As NConnection = (New ColumnaConnectionNormalizer(fibuConn)).NConnection
        If Not _fibuQuery.ReadConnectionSettings(nConn, baseOnly) Then Return False

        ' The oid is resolved only after the query accepted the settings; a connection without a
        ' number range leaves it at the default.
        oidNrKreis = GetNrKreisOid(fibuConn.NumberRange)
        Return True
    End Function

    Public Function GetNewConnectionSettings() As FibuConnection
        Return (New ColumnaConnectionNormalizer(_fibuQuery.GetConnectionSettings())).ConnHolder
    End Function


    Public Function FibuIsReady() As Boolean
        Return _fibuQuery.IsReadyToQuery()
    End Function

    Private oidNrKreis As Guid

    Public Function GetKontos() As IEnumerable(Of PoolAccount)
        Dim result As NRES2Account = _fibuQuery.GetKontoList(False)
        ' On failure the message is shown and Nothing is returned, which FibuHandler's import
        ' counts as zero imported and zero updated.
        If result.Code <> NRES.Ok Then
            MessageBox.Show(result.Message, "Fehler beim Importieren", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            Return Nothing
        End If
        Return BasicUtility.ConvertAll(Of NAC, PoolAccount, KontoDenormalizer)(result.Value)
    End Function

    Public Function GetKostenstellen() As IEnumerable(Of PoolAccount)
        Dim result = _fibuQuery.GetKostenstelleList()
        If result.Code <> NRES.Ok Then
            MessageBox.Show(result.Message, "Fehler beim Importieren", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            Return Nothing
        End If
        Return _
            BasicUtility.ConvertAll(Of NAC, PoolAccount, KostenstelleDenormalizer)(result.Value)
    End Function

    Public Function ExportBuchung(ByVal buchung As Booking) As Integer
        Dim nBuch As NBOK = BookingNormalizer.Convert(buchung, oidNrKreis)
        Dim result As NResult(Of Integer) = _fibuQuery.ImportBuchung(nBuch)
        ' A missing result fails silently with BUCHUNG_FAILED; only a non-Ok code is reported to
        ' the user.
        If result Is Nothing Then
            Return BUCHUNG_FAILED
        End If
        If result.Code <> NRES.Ok Then
            MessageBox.Show(result.Message, "Fehler beim Exportieren", MessageBoxButton.OK, MessageBoxImage.Exclamation)
            Return BUCHUNG_FAILED
        End If
        Return result.Value
    End Function

    Public Function GetNrKreise() As IEnumerable(Of NNrRange)
        ' Returns Value without checking the result code.
        Return _fibuQuery.GetNrKreisList().Value
    End Function

    Private Function GetNrKreisOid(name As String) As Guid
        ' A blank name, an empty list or no match all yield the default Guid.
        If String.IsNullOrWhiteSpace(name) Then
            Return Nothing
        End If

        Dim foundKreise As IEnumerable(Of NNK) = GetNrKreise()
        If foundKreise Is Nothing OrElse foundKreise.Count = 0 Then
            Return Nothing
        End If

        ' Matching ignores case under the current culture, so "Fibu" finds a range named "FIBU";
        ' the first match wins.
        Dim kreis As NNK = foundKreise.Where(Function(itm) String.Equals(itm.Name, name, StringComparison.CurrentCultureIgnoreCase)).FirstOrDefault()
        If kreis IsNot Nothing Then
            Return kreis.Oid
        End If

        Return Nothing
    End Function

End Class
