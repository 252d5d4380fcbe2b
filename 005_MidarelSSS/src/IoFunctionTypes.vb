''' <summary>
''' IO function type.
''' </summary>
Public Enum IoFunctionTypes
    ''' <summary>
    ''' Output 1 and Input 2 equal IoOutput and IoInput in OtherUnitTypes.
    ''' </summary>
    None = 0
    Output = 1
    Input = 2
End Enum
