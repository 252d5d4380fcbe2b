''' <summary>
''' Temperature Unit.
''' </summary>
Public Enum TemperatureSetting
    ''' <summary>
    ''' Numbering starts at 1, so a default 0 matches no member.
    ''' </summary>
    Celsius = 1
    Fahrenheit = 2
End Enum
