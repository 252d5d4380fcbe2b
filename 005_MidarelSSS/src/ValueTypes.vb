''' <summary>
''' VO value type.
''' </summary>
Public Enum ValueTypes
    ''' <summary>
    ''' normal.
    ''' </summary>
    Normal = 0

    ''' <summary>
    ''' multi line.
    ''' </summary>
    MultiLine

    ''' <summary>
    ''' week.
    ''' </summary>
    Week

    ''' <summary>
    ''' account type.
    ''' </summary>
    AccountType

    ''' <summary>
    ''' account step.
    ''' </summary>
    AccountRank
End Enum
