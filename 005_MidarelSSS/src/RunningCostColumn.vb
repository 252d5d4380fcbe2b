''' <summary>
''' Running cost column.
''' </summary>
Public Enum RunningCostColumn
    ''' <summary>
    ''' Value columns sit at odd indexes, each followed by its unit column.
    ''' </summary>
    Fuel = 0
    Co2Emission = 1
    Co2EmissionUnit = 2
    Price = 3
    PriceUnit = 4
    OutputEnergy = 5
    OutputEnergyUnit = 6
    Efficiency = 7
    EfficiencyUnit = 8
End Enum
