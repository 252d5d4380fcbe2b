''' <summary>
''' Night SetBack.
''' </summary>
Public Enum NightSetBackTypes
    ''' <summary>
    ''' It is not.
    ''' </summary>
    No = 0

    ''' <summary>
    ''' It is.
    ''' </summary>
    Yes = 1

    ' 別名(呼び出し側の名前).
    Need = Yes
    Selected = Yes
    NoNeed = No
    Unselected = No
End Enum
