''' <summary>
''' Import messages: plain ones start at 401, and errors run from 441 through 445.
''' </summary>
Public Enum MessageNoTemperatureImport
    NormalMessageImportFinish = 401
    NormalMessageImport

    ErrorMessageCountry = 441
    ErrorMessageCity
    ErrorMessageImportFile
    ErrorMessageImport
    ErrorMessageNotTemperatureFile
End Enum
