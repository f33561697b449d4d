''' <summary>
''' Indexes of the calculation mode list, in the order DefineCombos fills it.
''' </summary>
Public Enum CalculationModeItems As Integer
    Selection = 0
    SingleCalc = 1
    Tabulation = 2
End Enum
