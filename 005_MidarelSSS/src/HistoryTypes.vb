''' <summary>
''' 対象.
''' </summary>
Public Enum HistoryTypes
    ''' <summary>
    ''' Values differ from ProjectDisplaySettings, so map between them by name, not by number.
    ''' </summary>
    UserName = 0
    EndUserName = 1
    InstalledTraderName = 2
    PersonInChargeName = 3
End Enum
