''' <summary>
''' 期間のタイプ.
''' </summary>
Public Enum PeriodTypes
    ''' <summary>
    ''' 期間なし(ブロック料金を使わない).
    ''' </summary>
    None = 0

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
