''' <summary>
''' Maps stored integer codes to the enums and back. Each pair of functions has to stay
''' symmetric, so when you change one case, change its partner too.
''' </summary>
Friend Module Converters

    ''' <summary>
    ''' Codes 1 to 5 map to an account type, and any other value becomes None. For example, 9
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
            Case Else
                Return AccountTypes.None
        End Select
    End Function

    ''' <summary>
    ''' None and any value not listed become 0, the inverse of the Case Else above.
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
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Codes 1 to 8 map to a sub-type, and anything else, including 0 and negative values,
    ''' becomes None.
    ''' </summary>
    Friend Function ConvertSubTypes(ByVal value As Integer) As AccountSubTypes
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
            Case Else
                Return AccountSubTypes.None
        End Select
    End Function

    ''' <summary>
    ''' Returns 0 for None, so writing an unknown sub-type stores 0, not the original code.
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
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Only 1, 2 and 3 are known codes, and everything else becomes None.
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
    ''' Returns 0 for None and for any value not listed.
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
