Imports Ixtelix.Columna.Api
Imports Ixtelix.ThirdParty.PreInterface
Imports NAcc = Ixtelix.ThirdParty.PreInterface.NAccount

Public Class KostenstelleDenormalizer
    Inherits GenericConverter(Of NAcc, PoolAccount)

    ''' <summary>
    ''' Cost centers also get AccountingType.Fibu; only Type and SubType mark them as cost
    ''' centers, and no balance is copied.
    ''' </summary>
    Protected Overrides Function ConvertOriginItemToTarget(originItem As NAcc) As PoolAccount
        Return New PoolAccount() With {
            .Id = originItem.Id,
            .Name = originItem.Name,
            .SourceId = originItem.Oid.ToString(),
            .AccountingType = AccountingType.Fibu,
            .Type = AccountTypes.Costcenter,
            .SubType = AccountSubTypes.Costcenter
        }
    End Function
End Class
