''' <summary>
''' report export excel type.
''' </summary>
Public Enum ExcelReportTypes

    ''' <summary>
    ''' Both.
    ''' </summary>
    Both

    ''' <summary>
    ''' Project.
    ''' </summary>
    Project

    ''' <summary>
    ''' Summary.
    ''' </summary>
    Summary

End Enum
