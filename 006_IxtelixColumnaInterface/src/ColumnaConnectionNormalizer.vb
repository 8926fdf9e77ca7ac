' Maps a Columna FibuConnection to the pre-interface NConnection and back, nine fields in each
' direction. Each constructor takes one side and hands it to the ConnectionNormalizer base.
' QueryDenormalizer builds one from a FibuConnection to read NConnection, and one from the query's
' NConnection to read ConnHolder.
Imports Ixtelix.Columna.Api
Imports Ixtelix.ThirdParty.PreInterface

Public Class ColumnaConnectionNormalizer
    Inherits ConnectionNormalizer(Of FibuConnection)


    Friend Sub New(connectionHolder As FibuConnection)
        MyBase.New(connectionHolder)
    End Sub

    Friend Sub New(nConnection As NConnection)
        MyBase.New(nConnection)
    End Sub

    ''' <summary>
    ''' The field pairs must stay mirrored in Denormalize, or a round trip through the query would
    ''' drop or swap a setting such as the number range.
    ''' </summary>
    Protected Overrides Function Normalize() As NConnection
        Return New NConnection() With {
            .ConnectionUri = _connHolder.WebserviceUrl,
            .Username = _connHolder.Username,
            .Password = _connHolder.Password,
            .ConnectionDescription = _connHolder.ConnectionInfo,
            .FibuClientNr = _connHolder.ExternalClientNumber,
            .FibuGjahr = _connHolder.ExternalBusinessYearNr,
            .GjahrFrom = _connHolder.DateFrom,
            .GjahrTo = _connHolder.DateTo,
            .NrKreis = _connHolder.NumberRange
        }
    End Function

    Protected Overrides Function Denormalize() As FibuConnection
        Return New FibuConnection() With {
            .WebserviceUrl = _NConnection.ConnectionUri,
            .Username = _NConnection.Username,
            .Password = _NConnection.Password,
            .ConnectionInfo = _NConnection.ConnectionDescription,
            .ExternalClientNumber = _NConnection.FibuClientNr,
            .ExternalBusinessYearNr = _NConnection.FibuGjahr,
            .DateFrom = _NConnection.GjahrFrom,
            .DateTo = _NConnection.GjahrTo,
            .NumberRange = _NConnection.NrKreis
        }
    End Function
End Class
