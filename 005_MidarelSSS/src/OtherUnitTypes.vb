''' <summary>
''' Other terminal hole.
''' </summary>
Public Enum OtherUnitTypes
    ''' <summary>
    ''' None is 0, so an unassigned value reads as None.
    ''' </summary>
    None = 0
    IoOutput = 1
    IoInput = 2
    Remote = 3
    ' 別名(呼び出し側の名前).
    OutputUnit = IoOutput
    InputUnit = IoInput
    SecondRemote = Remote

End Enum
