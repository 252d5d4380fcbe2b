''' <summary>
''' Display type of an item (the check box value as a number).
''' </summary>
Public Enum DisplayType
    ''' <summary>
    ''' hide.
    ''' </summary>
    Hide = 0

    ''' <summary>
    ''' show.
    ''' </summary>
    Show = 1
End Enum
