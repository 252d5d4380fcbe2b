''' <summary>
''' 期間のタイプ.
''' </summary>
Public Enum PeriodTypes
    ''' <summary>
    ''' 年.
    ''' </summary>
    Year = 1

    ''' <summary>
    ''' 月.
    ''' </summary>
    Month = 2

    ''' <summary>
    ''' 日.
    ''' </summary>
    Day = 3
End Enum
