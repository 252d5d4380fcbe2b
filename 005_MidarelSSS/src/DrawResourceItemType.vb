''' <summary>
''' Graph resource item (the number after "Graph" in the resource key).
''' </summary>
Public Enum DrawResourceItemType
    ''' <summary>
    ''' Auto curve axis titles: item 0 is the X title, item 1 the Y title (same entry as GraphTypes.AutoCurveSetting).
    ''' </summary>
    AutoCurveXTitle = 4
End Enum
