''' <summary>
''' プロジェクト情報のメッセージ
''' </summary>
Public Enum MessageNoProjectInformation
    ''' <summary>
    ''' Plain messages start at 111 and error messages at 141.
    ''' </summary>
    MessageCloseCheck = 111
    MessageSaveCheck = 112

    ErrorMessageProjectWrite = 141
    ErrorMessageProjectName = 142
    ErrorMessageTrialDate = 143
    ErrorMessageSameProject = 144
End Enum
