''' <summary>
''' unit type.
''' </summary>
Public Enum UnitSeriesTypes
    ''' <summary>
    ''' Values run from 0 to 12 in declaration order.
    ''' </summary>
    None = 0
    Series2 = 1
    Series3 = 2
    Series3Ph = 3
    Series4 = 4
    Series4_3Ph = 5
    Series4_3PhBph = 6
    Series4_Pf = 7
    Series5 = 8
    Series5_3Ph = 9
    Series5_3PhBph = 10
    Series5_Pf = 11
    Series5_Pf3Ph = 12
    ' 旧シリーズ名の別名.
    CGx007To072 = Series4
    ''' <summary>
    ''' Each older name equals a current member and parses to that member's value; for example,
    ''' CGx012To24 gives 5.
    ''' </summary>
    CGx012To24 = Series4_3Ph
    CHxFX012To024 = Series4_3PhBph
    SHxFX008To014 = Series4_Pf
    SHxFX016To042 = Series5
    SHxFX048To072 = Series5_3Ph
    SHxFX096To120 = Series5_3PhBph
    SRC = Series5_Pf
    HUA = Series5_Pf3Ph
End Enum
