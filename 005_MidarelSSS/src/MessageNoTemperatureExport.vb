''' <summary>
''' 温度出力のメッセージ
''' </summary>
Public Enum MessageNoTemperatureExport
    NormalMessageExportFinish = 501
    ''' <summary>
    ''' NormalMessageExport is 502, and NormalMessageExportSave is 503.
    ''' </summary>
    NormalMessageExport
    NormalMessageExportSave

    ErrorMessageExportType = 541
    ''' <summary>
    ''' Errors count up from 541 to 547.
    ''' </summary>
    ErrorMessageCountry
    ErrorMessageCity
    ErrorMessageExportFile
    ErrorMessageCountryInformationFile
    ErrorMessageCsvFileTemplateList
    ErrorMessageExport
End Enum
