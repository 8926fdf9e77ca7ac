' Converts an accounting-system NAccount into a Columna PoolAccount for the account import.
' ConvertOriginItemToTarget copies Id, name and balance, stamps BalanceUpdated with the local
' current time, keeps the source Oid as text and marks the account as Fibu. SetTypes then picks
' Type and SubType from the source subtype.
Imports Ixtelix.Columna.Api
Imports Ixtelix.ThirdParty.PreInterface
Imports NSub = Ixtelix.ThirdParty.PreInterface.NSubType

Public Class KontoDenormalizer
    Inherits GenericConverter(Of NAccount, PoolAccount)

    Protected Overrides Function ConvertOriginItemToTarget(originItem As NAccount) As PoolAccount
        Dim kont As New PoolAccount() With {
            .Id = originItem.Id,
            .Name = originItem.Name,
            .Balance = originItem.Balance,
            .BalanceUpdated = Date.Now,
            .SourceId = originItem.Oid.ToString(),
            .AccountingType = AccountingType.Fibu
        }
        SetTypes(kont, originItem)
        Return kont
    End Function


    ''' <summary>
    ''' Revenue and expense subtypes both map to AccountTypes.Profit. Any other subtype leaves
    ''' Type and SubType at the PoolAccount defaults.
    ''' </summary>
    Private Sub SetTypes(colKonto As PoolAccount, nAcc As NAccount)
        Select Case nAcc.SubType
            Case NSub.Betriebsertrag
                colKonto.Type = AccountTypes.Profit
                colKonto.SubType = AccountSubTypes.Revenue
            Case NSub.Betriebsaufwand
                colKonto.Type = AccountTypes.Profit
                colKonto.SubType = AccountSubTypes.Expense
            ' For the balance-sheet subtypes, the Haben variant becomes Passive and the Soll
            ' variant becomes Active, both with Type Balance.
            Case NSub.HabenBestandskonto
                colKonto.Type = AccountTypes.Balance
                colKonto.SubType = AccountSubTypes.Passive
            Case NSub.SollBestandskonto
                colKonto.Type = AccountTypes.Balance
                colKonto.SubType = AccountSubTypes.Active
        End Select
    End Sub
End Class
