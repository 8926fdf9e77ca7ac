' Turns a Columna Booking into the pre-interface NBooking that QueryDenormalizer.ExportBuchung
' hands to the query. The shared Convert entry point lazily creates one reused instance, stores
' the number-range oid on it and then runs the conversion hook. Every booking becomes a two-line
' record: one position on Account and one on ContraAccount, with the same text, amount and cost
' center.
Imports System.Collections.Generic
Imports Ixtelix.Columna.Api
Imports Ixtelix.ThirdParty.PreInterface
Imports NBook = Ixtelix.ThirdParty.PreInterface.NBooking

Public Class BookingNormalizer
    Inherits GenericConverter(Of Booking, NBook)

    ''' <summary>
    ''' Yeah, this is a singleton... A bad one, with side effects...
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared _emptyNormalizer As BookingNormalizer

    Public Shared Function Convert(book As Booking, oidNrKreis As Guid) As NBook
        If _emptyNormalizer Is Nothing Then
            _emptyNormalizer = New BookingNormalizer()
        End If
        ' The oid is set on the instance before converting because the override receives only the
        ' booking, so the value used always comes from the current call.
        _emptyNormalizer.oidNrKreis = oidNrKreis
        Return _emptyNormalizer.ConvertOriginItemToTarget(book)
    End Function


    Private oidNrKreis As Guid

    Protected Overrides Function ConvertOriginItemToTarget(originItem As Booking) As NBook
        Dim result = New NBook()
        With result
            ' A document number of 0 means none and becomes Nothing, while 42 becomes "42".
            .BelegNr = If(originItem.DocNum <> 0, originItem.DocNum.ToString, Nothing)
            .Buchungsart = originItem.BookingType
            .Datum = originItem.DocumentDate
            .OidnrKreis = oidNrKreis
            .Positionen = GetPosition(originItem)
        End With
        Return result
    End Function

    Private Function GetPosition(originItem As Booking) As IEnumerable(Of NBookPosition)
        Dim result = New List(Of NBookPosition)()
        Dim pos1 As New NBookPosition() With {
                .Beschreibung = originItem.Description,
                .Betrag = originItem.Amount,
                .KontoNr = originItem.Account,
                .CostCenterNr = originItem.CostCenter,
                .Sollhaben = 1
            }
        Dim pos2 = New NBookPosition() With {
                .Beschreibung = originItem.Description,
                .Betrag = originItem.Amount,
                .KontoNr = originItem.ContraAccount,
                .CostCenterNr = originItem.CostCenter,
                .Sollhaben = 2
            }
        result.Add(pos1)
        result.Add(pos2)
        Return result
    End Function


End Class
