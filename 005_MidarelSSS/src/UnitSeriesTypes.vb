''' <summary>
''' unit type.
''' </summary>
Public Enum UnitSeriesTypes
    ''' <summary>
    ''' Values are list positions, not series numbers: Series3 is 2 and Series5 is 8.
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
End Enum
