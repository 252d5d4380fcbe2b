''' <summary>
''' Graph show settings.
''' </summary>
Public Enum GraphShowSettings
    ''' <summary>
    ''' OnlyHeating is 0, so an unset value means heating only.
    ''' </summary>
    OnlyHeating = 0
    WithCooling = 1
    ' 別名(呼び出し側の名前).
    Show = WithCooling
    Hide = OnlyHeating
End Enum
