''' <summary>
''' 機器選定のメッセージ
''' </summary>
Public Enum MessageNoSelectionDevice
    'Result Output
    MessageReportSuccess = 201
    MessageReportProcessing = 202
    MessageReportSaving = 203
    MessageReportPrintReady = 204
    MessageReportPrinting = 205
    MessageReportPreviewReady = 206
    MessageReportPreviewing = 207

    MessageCloseCheck = 211
    ''' <summary>
    ''' Members without a value count up by one, so MessageSaveCheck is 212 and MessageReportPreview
    ''' is 215.
    ''' </summary>
    MessageSaveCheck
    MessageReportOutput
    MessageReportPrint
    MessageReportPreview

    ErrorMessageSaveProject = 241
    ''' <summary>
    ''' This run counts up from 241, so ErrorMessageReportOutputNG is 247.
    ''' </summary>
    ErrorMessageCountry
    ErrorMessageCity
    ErrorMessagePrinterNotFound
    ErrorMessageSystemAbilityNG
    ErrorMessageSameProject
    ErrorMessageReportOutputNG

    ErrorMessageSystemAblityOverMax = 271
    ErrorMessageSystemAblityOverMin
    ErrorMessageRunTemperature
    ErrorMessageBlockChargeTypeSetting
    ErrorMessageHeatingRunTime
    ErrorMessageHeatingDate
    ErrorMessageCoolingRunTime

    ''' <summary>
    ''' The caution members continue the error run after ErrorMessageCoolingRunTime at 277, taking
    ''' 278 and 279.
    ''' </summary>
    CautionMessageChangeCoolingTemperature
    CautionMessageChangeAutoCurveTemperature
End Enum
