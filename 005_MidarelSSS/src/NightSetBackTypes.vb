''' <summary>
''' Night SetBack.
''' </summary>
Public Enum NightSetBackTypes
    ''' <summary>
    ''' It is not.
    ''' </summary>
    No = 0

    ''' <summary>
    ''' It is.
    ''' </summary>
    Yes = 1
End Enum
