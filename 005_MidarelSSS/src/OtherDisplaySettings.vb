' Unit choices for displayed quantities, each tagged with a ValueAttribute text. Aliases equal an
' earlier member and repeat that member's tag.
Imports VALRIVIA.Framework.Attribute

''' <summary>
''' Other Unit.
''' </summary>
Public Enum OtherDisplaySettings
    <ValueAttribute("C")>
    Temperature = 1
    <ValueAttribute("mm")>
    Diameter = 2
    <ValueAttribute("kg")>
    Weight = 3
    <ValueAttribute("kW")>
    Ability = 4
    <ValueAttribute("kWh")>
    Calorie = 5
    <ValueAttribute("From Monday")>
    WeekDisplay = 6
    ' 別名(呼び出し側の名前).
    <ValueAttribute("C")> 温度単位 = Temperature
    <ValueAttribute("kW")> 能力単位 = Ability
    <ValueAttribute("kg")> KW = Weight
    <ValueAttribute("kWh")> 能力計算単位 = Calorie
    ''' <summary>
    ''' H equals Calorie and carries the same kWh tag.
    ''' </summary>
    <ValueAttribute("kWh")> H = Calorie
    <ValueAttribute("From Monday")> StartWeekDay = WeekDisplay
End Enum
