''' <summary>
''' Account type.
''' </summary>
Public Enum AccountTypes

    ''' <summary>
    ''' 一般型(一段式).
    ''' </summary>
    Uniform = 1

    ''' <summary>
    ''' 二段式.
    ''' </summary>
    TwoSteps = 2

    ''' <summary>
    ''' 三段式.
    ''' </summary>
    ThreeSteps = 3

End Enum
