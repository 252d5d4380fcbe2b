''' <summary>
''' Column indexes from 0, with Radio first and SpareCapacity at 8.
''' </summary>
Public Enum SelectUnitColumn
    Radio = 0
    Outdoor = 1
    Hydro = 2
    CapacityRequirement = 3
    CapacityCoveredByHP = 4
    PowerConsumption = 5
    EnergyCost = 6
    SeasonalCOP = 7
    SpareCapacity = 8
End Enum
