''' <summary>
''' Project display item.
''' </summary>
Public Enum ProjectDisplaySettings
    ''' <summary>
    ''' This enum shares names with HistoryTypes but not values: EndUserName is 6 here and 1
    ''' there.
    ''' </summary>
    ProjectName = 0
    UserName = 1          'User Name
    InsertDate = 2        'Insert Date
    UpdateDate = 3        'Update Date
    Note = 4
    Address = 5           'Address
    EndUserName = 6       'End User Name
    InstalledTraderName = 7   'Installed Trader Name
    InstalledDate = 8         'Installed Date
    TrialDate = 9             'Trial Date
    PersonInChargeName = 10   'Person in charge Name

End Enum
