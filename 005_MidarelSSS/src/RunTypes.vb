''' <summary>
''' Run type.
''' </summary>
Public Enum RunTypes
    ''' <summary>
    ''' Unknown is -1, so a default 0 means NotRun, not Unknown.
    ''' </summary>
    Unknown = -1
    NotRun = 0
    Run = 1
    ' 別名(呼び出し側の名前).
    [Stop] = NotRun
End Enum
