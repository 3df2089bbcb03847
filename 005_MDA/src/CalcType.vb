''' <summary>
''' Names the calculation kinds as explicit Integer codes from 1 to 12, leaving 9 unassigned.
''' </summary>
Public Enum CalcType As Integer
    Aggregation = 1
    Subtraction = 2
    SumAtribute = 3
    Share = 4
    PercentDifference = 5
    SumAllSelected = 6
    AccumAnElement = 7
    PercentDifferencePerviousPeriod = 8
    SumAtributeCombos = 10
    Multilply = 11
    Division = 12
End Enum
