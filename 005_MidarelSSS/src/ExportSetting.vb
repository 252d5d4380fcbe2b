''' <summary>
''' Four export choices numbered from 0: Template, AllData, Country and City.
''' </summary>
Public Enum ExportSetting
    Template = 0
    AllData = 1
    Country = 2
    City = 3
End Enum
