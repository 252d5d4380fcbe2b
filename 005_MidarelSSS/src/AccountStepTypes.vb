''' <summary>
''' Account Step type.
''' </summary>
Public Enum AccountStepTypes

    ''' <summary>
    ''' 低額.
    ''' </summary>
    Low = 0

    ''' <summary>
    ''' 中額.
    ''' </summary>
    Middle = 1

    ''' <summary>
    ''' 高額.
    ''' </summary>
    High = 2

End Enum
