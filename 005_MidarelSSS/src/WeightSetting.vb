''' <summary>
''' Weight Unit.
''' </summary>
Public Enum WeightSetting
    ''' <summary>
    ''' Numbering starts at 1, so a default 0 matches no member.
    ''' </summary>
    Kilogram = 1
    Pound = 2
End Enum
