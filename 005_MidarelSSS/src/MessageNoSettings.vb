''' <summary>
''' 設定のメッセージ
''' </summary>
Public Enum MessageNoSettings
    NormalMessageDefaultName = 601
    MessageCloseCheck = 611
    ''' <summary>
    ''' Implicit members count up by one: MessageSaveCheck is 612 and MessageSettingDeleteCheck is
    ''' 615.
    ''' </summary>
    MessageSaveCheck
    MessageTypeChangeCheck
    MessageChargeDeleteCheck
    MessageSettingDeleteCheck

    ErrorMessageSaveSettings = 641
    ''' <summary>
    ''' The error run ends with ErrorMessageQuantity3MH at 649.
    ''' </summary>
    ErrorMessageCurrencySettings
    ErrorMessageAccount1LM
    ErrorMessageAccount2LH
    ErrorMessageAccount3MH
    ErrorMessageQuantityCharge
    ErrorMessageQuantity1LM
    ErrorMessageQuantity2LH
    ErrorMessageQuantity3MH

    WarningMessageDisplayItem = 671
    ''' <summary>
    ''' WarningMessageLocalIdMax is 672.
    ''' </summary>
    WarningMessageLocalIdMax
End Enum
