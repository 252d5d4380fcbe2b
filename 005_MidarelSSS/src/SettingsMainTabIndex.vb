''' <summary>
''' Settings main tab index.
''' </summary>
Public Enum SettingsMainTabIndex
    ''' <summary>
    ''' Values are contiguous from 0, so they can index a zero-based collection.
    ''' </summary>
    DisplayAndUnit = 0
    Cost = 1
    ElectricityExpence = 2
    NightSetBack = 3
    OtherFuel = 4
End Enum
