''' <summary>
''' Temperature Unit.
''' </summary>
Public Enum TemperatureSetting
    ''' <summary>
    ''' Numbering starts at 1, so a default 0 matches no member.
    ''' </summary>
    Celsius = 1
    Fahrenheit = 2
    ' 別名(呼び出し側の名前).
    SystemCentigrade = Celsius
    摂氏 = Celsius
    Temperature = Celsius
    TemperatureSetting = Celsius
    Kelvin = Celsius
End Enum
