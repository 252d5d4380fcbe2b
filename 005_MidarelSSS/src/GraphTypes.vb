''' <summary>
''' Graph Type.
''' </summary>
Public Enum GraphTypes
    ''' <summary>
    ''' Values 0 to 12 run in sequence, and AnnualTemperatureCondition stands apart at 100.
    ''' </summary>
    AnnualTemperatureTrend = 0
    AnnualTemperatureVariationTrend = 1
    OperationDays = 2
    CapacityTrend = 3
    AutoCurveSetting = 4

    AnnualEnergyCost = 5
    Co2EmissionsPerYear = 6
    PowerConsumptionTrendMonth = 7
    PowerConsumptionTrendWeek = 8
    EnergyCostTrendMonth = 9
    EnergyCostTrendWeek = 10
    InitialCostPulsOneYear = 11
    InitialCostPulsFifteenYear = 12

    AnnualTemperatureCondition = 100
    ' 別名(呼び出し側の名前).
    TemperatureTrend = AnnualTemperatureTrend
    ''' <summary>
    ''' Aliases share their target's value, so turning a value back into a name may give either
    ''' name.
    ''' </summary>
    OutdoorTemperature = AnnualTemperatureCondition
    Comparison = CapacityTrend
    MonthEnergyConsumption = PowerConsumptionTrendMonth
End Enum

''' <summary>
''' Indexes into DisplayItems.Items; PowerConsumptionTrendWeekGraph reads TitleBottom and TitleLeft
''' for its axis titles.
''' </summary>
Public Enum GraphDisplayItem
    TitleBottom = 0
    TitleLeft = 1
    LineTitle1 = 2
    LineTitle2 = 3
    LineTitle3 = 4
    LineTitle4 = 5
    LineTitle5 = 6
    LineTitle6 = 7
    LineTitle7 = 8
    LineTitle8 = 9
End Enum
