''' <summary>
''' Ability Unit.
''' </summary>
Public Enum AbilitySetting
    ''' <summary>
    ''' Numbering starts at 1, so a default 0 matches no member.
    ''' </summary>
    KiloWatt = 1
    BTU = 2
    ' 別名(呼び出し側の名前).
    キロワット = KiloWatt
    CoolingSmaller = KiloWatt
    Kw = KiloWatt
    Kcal = KiloWatt
End Enum
