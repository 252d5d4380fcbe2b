''' <summary>
''' Total cost column.
''' </summary>
Public Enum TotalCostColumn
    ''' <summary>
    ''' Cost columns 3 to 5 follow the three unit columns, and TotalCost is last at 6.
    ''' </summary>
    UnitType = 0
    UnitName = 1
    UnitQuantity = 2
    EquipmentCost = 3
    MaterialCost = 4
    InstallCost = 5
    TotalCost = 6
End Enum
