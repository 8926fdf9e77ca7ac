''' <summary>
''' Translates between integer codes and the AccountTypes, AccountSubTypes and AccountingType enums,
''' with one function per direction for each enum. Each pair shares a name and is told apart by
''' argument type. Every integer-to-enum function maps its known codes and sends any other value to
''' None, and every enum-to-integer function sends None or any unlisted member to 0. Known codes
''' therefore survive a round trip, and 0 pairs with None in all three mappings.
''' </summary>
Friend Module Converters

    ''' <summary>
    ''' Codes 1 to 8 map to an account type, and any other value becomes None. For example, 9
    ''' gives None, which converts back to 0, so an unknown code does not survive a round trip.
    ''' </summary>
    Friend Function ConvertType(ByVal value As Integer) As AccountTypes
        Select Case value
            Case 1
                Return AccountTypes.CostType
            Case 2
                Return AccountTypes.CostCenter
            Case 3
                Return AccountTypes.ProfitCenter
            Case 4
                Return AccountTypes.Balance
            Case 5
                Return AccountTypes.Profit
            Case 6
                Return AccountTypes.Customer
            Case 7
                Return AccountTypes.Supplier
            Case 8
                Return AccountTypes.Project
            Case Else
                Return AccountTypes.None
        End Select
    End Function

    ''' <summary>
    ''' Inverse of the mapping above. For example, AccountTypes.Project gives 8, and None falls to
    ''' Case Else and gives 0.
    ''' </summary>
    Friend Function ConvertType(ByVal value As AccountTypes) As Integer
        Select Case value
            Case AccountTypes.CostType
                Return 1
            Case AccountTypes.CostCenter
                Return 2
            Case AccountTypes.ProfitCenter
                Return 3
            Case AccountTypes.Balance
                Return 4
            Case AccountTypes.Profit
                Return 5
            Case AccountTypes.Customer
                Return 6
            Case AccountTypes.Supplier
                Return 7
            Case AccountTypes.Project
                Return 8
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Codes 1 to 14 map to a sub-type, and anything else, including 0 and negative values,
    ''' becomes None.
    ''' </summary>
    Friend Function ConvertSubTypes(ByVal value As Integer) As AccountSubTypes
        ' For example, 14 gives AccountSubTypes.CostCenter. That is a different member from
        ' AccountTypes.CostCenter, whose code in ConvertType is 2.
        Select Case value
            Case 1
                Return AccountSubTypes.Cost
            Case 2
                Return AccountSubTypes.Revenue
            Case 3
                Return AccountSubTypes.PreliminaryCostCenter
            Case 4
                Return AccountSubTypes.PrimaryCostCenter
            Case 5
                Return AccountSubTypes.ServiceCostCenter
            Case 6
                Return AccountSubTypes.Active
            Case 7
                Return AccountSubTypes.Passive
            Case 8
                Return AccountSubTypes.Expense
            Case 9
                Return AccountSubTypes.DebitorCurrentAccount
            Case 10
                Return AccountSubTypes.SuspenseAccount
            Case 11
                Return AccountSubTypes.CreditorCurrentAccount
            Case 12
                Return AccountSubTypes.WithholdingTaxHoldingAccount
            Case 13
                Return AccountSubTypes.FunctionForCostTrueing
            Case 14
                Return AccountSubTypes.CostCenter
            Case Else
                Return AccountSubTypes.None
        End Select
    End Function

    ''' <summary>
    ''' Inverse of the mapping above. Each sub-type returns to its code from 1 to 14, so
    ''' ConvertSubTypes(ConvertSubTypes(10)) is 10, and None becomes 0.
    ''' </summary>
    Friend Function ConvertSubTypes(ByVal value As AccountSubTypes) As Integer
        Select Case value
            Case AccountSubTypes.Cost
                Return 1
            Case AccountSubTypes.Revenue
                Return 2
            Case AccountSubTypes.PreliminaryCostCenter
                Return 3
            Case AccountSubTypes.PrimaryCostCenter
                Return 4
            Case AccountSubTypes.ServiceCostCenter
                Return 5
            Case AccountSubTypes.Active
                Return 6
            Case AccountSubTypes.Passive
                Return 7
            Case AccountSubTypes.Expense
                Return 8
            Case AccountSubTypes.DebitorCurrentAccount
                Return 9
            Case AccountSubTypes.SuspenseAccount
                Return 10
            Case AccountSubTypes.CreditorCurrentAccount
                Return 11
            Case AccountSubTypes.WithholdingTaxHoldingAccount
                Return 12
            Case AccountSubTypes.FunctionForCostTrueing
                Return 13
            Case AccountSubTypes.CostCenter
                Return 14
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Only codes 1, 2 and 3 are known. For example, 2 gives Fibu, while 0 or 4 give None.
    ''' </summary>
    Friend Function ConvertAccountingType(ByVal value As Integer) As AccountingType
        Select Case value
            Case 1
                Return AccountingType.Anbu
            Case 2
                Return AccountingType.Fibu
            Case 3
                Return AccountingType.Kore
            Case Else
                Return Api.AccountingType.None
        End Select
    End Function

    ''' <summary>
    ''' Inverse of the mapping above. Kore gives 3 and None gives 0, so the codes 0 to 3 all survive
    ''' a round trip.
    ''' </summary>
    Friend Function ConvertAccountingType(ByVal value As AccountingType) As Integer
        Select Case value
            Case AccountingType.Anbu
                Return 1
            Case AccountingType.Fibu
                Return 2
            Case AccountingType.Kore
                Return 3
            Case Else
                Return 0
        End Select
    End Function

End Module
