''' <summary>
''' Calorie Unit.
''' </summary>
Public Enum CalorieSetting
    ''' <summary>
    ''' Numbering starts at 1, so a default 0 matches no member.
    ''' </summary>
    KiloWatthour = 1
    BTUhour = 2
End Enum
