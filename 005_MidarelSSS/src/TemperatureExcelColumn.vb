''' <summary>
''' Temperature Excel Column.
''' </summary>
Public Enum TemperatureExcelColumn
    ''' <summary>
    ''' These are zero-based columns. Month, Day and Hour place each Temperature value.
    ''' </summary>
    Month = 0
    Day = 1
    Hour = 2
    Temperature = 3
End Enum
