''' <summary>
''' Quantity charge column.
''' </summary>
Public Enum QuantityColumn
    ''' <summary>
    ''' Rate columns run High, Middle, Low, the reverse of AccountStepTypes values.
    ''' </summary>
    RentalStart = 0
    RentalEnd = 1
    Uniform = 2
    High = 3
    Middle = 4
    Low = 5
End Enum
