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
End Enum
