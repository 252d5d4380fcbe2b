''' <summary>
''' Temperature Excel Row
''' </summary>
Public Enum TemperatureExcelRow
    Header = 0
    StartDataRow = 1
    ''' <summary>
    ''' 8760 is 365 × 24, one row per hour of a non-leap year, after the header row.
    ''' </summary>
    RowCount = 8760
End Enum
