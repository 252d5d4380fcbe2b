''' <summary>
''' Four columns, numbered implicitly from 0 (EquipmentList) to 3 (InstallCost).
''' </summary>
Public Enum SetCostColumn
    EquipmentList
    EquipmentCost
    MaterialCost
    InstallCost
End Enum
