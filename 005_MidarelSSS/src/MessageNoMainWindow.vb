''' <summary>
''' メインウィンドウのメッセージ
''' </summary>
Public Enum MessageNoMainWindow
    'Result Output
    MessageOutputSuccess = 1

    ''' <summary>
    ''' Result output messages take 1 through 7.
    ''' </summary>
    MessageOutputProcessing = 2

    MessageOutputSaving = 3

    MessageOutputPrintReady = 4

    MessageOutputPrinting = 5

    MessageOutputPreviewReady = 6

    MessageOutputPreviewing = 7

    'Application
    MessageApplicationClose = 11
    MessageProjectDelete = 12
    MessageProjectCopy = 13
    MessageProjectOutput = 14
    MessageProjectPrint = 15
    MessageProjectPreview = 16

    ''' <summary>
    ''' Error messages start at 41, and every number in this enum is set explicitly.
    ''' </summary>
    ErrorMessageProjectRead = 41
    ErrorMessageProjectOutput = 42
    ErrorMessageSameProject = 43


End Enum
