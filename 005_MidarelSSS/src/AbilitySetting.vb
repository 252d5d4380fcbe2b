''' <summary>
''' Ability Unit.
''' </summary>
Public Enum AbilitySetting
    ''' <summary>
    ''' Numbering starts at 1, so a default 0 matches no member.
    ''' </summary>
    KiloWatt = 1
    BTU = 2
End Enum
