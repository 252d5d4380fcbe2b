''' <summary>
''' type of calculate id.
''' </summary>
Public Enum RunTimeTypes

    ''' <summary>
    ''' run time heating.
    ''' </summary>
    Heating = 0

    ''' <summary>
    ''' run time cooling.
    ''' </summary>
    Cooling = 1

    ''' <summary>
    ''' white night account.
    ''' </summary>
    Account = 2

    ''' <summary>
    ''' Values are contiguous from Heating 0, so SetBack at 3 is the last valid value.
    ''' </summary>
    SetBack = 3

End Enum
