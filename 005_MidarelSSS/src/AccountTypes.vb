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

    ' 別名(呼び出し側の名前).
    rate = Uniform
    Weekday = TwoSteps
    HighLow = TwoSteps
    TimeBand2Step = TwoSteps
    Day = ThreeSteps
    HighMiddleLow = ThreeSteps
    TimeBand3Step = ThreeSteps

End Enum
