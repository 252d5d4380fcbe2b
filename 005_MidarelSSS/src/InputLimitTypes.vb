''' <summary>
''' Input limit type.
''' </summary>
Public Enum InputLimitTypes
    ''' <summary>
    ''' Order matches UnitTypes from Temperature to Calorie, with each value one lower here.
    ''' </summary>
    Temperature = 0
    Diameter = 1
    Weight = 2
    Ability = 3
    Calorie = 4
    Other = 5
    ' 別名(呼び出し側の名前).
    温度 = Temperature
    TemperaturePerUnit = Temperature
    能力 = Ability
    AbilityPerUnit = Ability

End Enum
