''' <summary>
''' Settings cost tab index.
''' </summary>
Public Enum SettingsCostTabIndex
    ''' <summary>
    ''' Member order matches UnitCostTypes, but each value here is one lower, so a direct cast
    ''' shifts by one member.
    ''' </summary>
    HydroUnit = 0
    OutdoorUnit = 1
    HotWaterCylinder = 2
    Other = 3
    LocalSupplyDevice = 4
End Enum
