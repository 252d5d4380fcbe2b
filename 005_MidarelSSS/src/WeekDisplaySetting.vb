Imports VALRIVIA.Framework.Attribute
''' <summary>
''' Numbering starts at 1, so 0 is no valid week start.
''' </summary>
Public Enum WeekDisplaySetting
    ''' <summary>     
    ''' Start From Monday.
    ''' </summary>
    StartMonday = 1
    ''' <summary>
    ''' Start From Sunday.
    ''' </summary>
    StartSunday = 2
    ' 別名(呼び出し側の名前).
    Monday = StartMonday
    Sunday = StartSunday
    ' 日曜日: Sunday kept in the last row, shown when the week starts on Monday.
    日曜日 = StartMonday

End Enum
