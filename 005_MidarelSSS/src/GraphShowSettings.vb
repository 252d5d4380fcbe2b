''' <summary>
''' Graph show settings.
''' </summary>
Public Enum GraphShowSettings
    ''' <summary>
    ''' OnlyHeating is 0, so an unset value means heating only.
    ''' </summary>
    OnlyHeating = 0
    WithCooling = 1
End Enum
