Imports VALRIVIA.Framework.Attribute

''' <summary>
''' Other Unit.
''' </summary>
Public Enum OtherDisplaySettings
    ''' <summary>
    ''' Each member carries its text in ValueAttribute. Numbering starts at 1, so 0 has no text.
    ''' </summary>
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
End Enum
