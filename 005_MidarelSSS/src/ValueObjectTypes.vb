''' <summary>
''' value object type.
''' </summary>
Public Enum ValueObjectTypes
    ''' <summary>
    ''' none.
    ''' </summary>
    None = 0

    ''' <summary>
    ''' Values run from 1 to 23 without gaps.
    ''' </summary>
    SetText = 1
    Clear = 2
    Header = 3
    Unit = 4
    CheckBox = 5
    Cooling = 6
    Project = 7
    Condition = 8
    HydroUnit = 9
    OutdoorUnit = 10
    WaterCylinder = 11
    Remote = 12
    Devices = 13
    Graph = 14
    SystemImage = 15
    RateCharge = 16
    ''' <summary>
    ''' FuelElectricity through FuelPellet keep the FuelCostTypes order, offset by 17.
    ''' </summary>
    FuelElectricity = 17
    FuelGas = 18
    FuelOil = 19
    FuelWood = 20
    FuelCoal = 21
    FuelPellet = 22
    Custom = 23

End Enum
