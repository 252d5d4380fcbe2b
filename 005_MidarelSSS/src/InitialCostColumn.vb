''' <summary>
''' Columns are numbered implicitly from 0 (Fuel) to 8 (OtherYearUnit).
''' </summary>
Public Enum InitialCostColumn
    Fuel
    IniCost
    IniCostUnit
    Maintenance
    MaintenanceUnit
    Other
    OtherUnit
    OtherYear
    OtherYearUnit

End Enum
