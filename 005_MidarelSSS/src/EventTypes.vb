''' <summary>
''' Event.
''' </summary>
Public Enum EventTypes
    ''' <summary>
    ''' Finished temperature export.
    ''' </summary>
    TemperatureExportFinish
    ''' <summary>
    ''' Temperature export failed.
    ''' </summary>
    TemperatureExportError
    ''' <summary>
    ''' Finished temperature import.
    ''' </summary>
    TemperatureImportFinish
    ''' <summary>
    ''' Temperature import no good.
    ''' </summary>
    TemperatureImportNG
    ''' <summary>
    ''' Temperature import failed.
    ''' </summary>
    TemperatureImportError
    ''' <summary>
    ''' Finished calculation.
    ''' </summary>
    CalculateFinish

    ''' <summary>
    ''' No member has an explicit value, so counting from 0 makes CalculateError 6, right after
    ''' CalculateFinish.
    ''' </summary>
    CalculateError
    ' 別名(呼び出し側の名前).
    Finish = CalculateFinish
    Failure = CalculateError
End Enum
