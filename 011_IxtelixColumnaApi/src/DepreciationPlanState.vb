''' <summary>
''' Values of DepreciationPlan.State: 1 is an enabled plan, shown as "+" by StateAsString.
''' </summary>
Public Enum DepreciationPlanState
    active = 1
End Enum
