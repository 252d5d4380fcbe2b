''' <summary>
''' Unit cost type.
''' </summary>
Public Enum UnitCostTypes
    ''' <summary>
    ''' no set.
    ''' </summary>
    None = 0

    ''' <summary>
    ''' Values 1 to 6 are the distinct cost categories, each set explicitly.
    ''' </summary>
    HydroUnit = 1

    OutdoorUnit = 2

    WaterTank = 3

    Other = 4

    LocalSupplyDevice = 5

    LocalSupplyDeviceAdd = 6

    ' 別名(呼び出し側の名前).
    HydroUnitType = HydroUnit
    OutdoorUnitType = OutdoorUnit
    HotWaterCylinder = WaterTank
    HotWaterCylinderUnitType = WaterTank
    OtherUnit = Other
    OthersUnitType = Other
    ''' <summary>
    ''' Remote shares Other's value 4, so the two cannot be told apart once converted.
    ''' </summary>
    Remote = Other
    Local = LocalSupplyDevice
    LocalSupplyUnitType = LocalSupplyDevice
    ''' <summary>
    ''' Device, ElectricValve, LinkFunction and LocalSupplyUnit all equal 6, the value of
    ''' LocalSupplyDeviceAdd.
    ''' </summary>
    Device = LocalSupplyDeviceAdd
    ElectricValve = LocalSupplyDeviceAdd
    LinkFunction = LocalSupplyDeviceAdd
    LocalSupplyUnit = LocalSupplyDeviceAdd
End Enum
