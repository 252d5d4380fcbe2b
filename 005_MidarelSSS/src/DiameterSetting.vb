''' <summary>
''' Diameter Unit.
''' </summary>
Public Enum DiameterSetting
    ''' <summary>
    ''' Numbering starts at 1, so a default 0 matches no member.
    ''' </summary>
    Millimeter = 1
    Inch = 2
End Enum
