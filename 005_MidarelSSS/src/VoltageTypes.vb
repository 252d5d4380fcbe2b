''' <summary>
''' voltage type.
''' </summary>
Public Enum VoltageTypes
    ''' <summary>
    ''' OnePhase through ThreePhase equal their phase count. ThreePhasePlusN is 4.
    ''' </summary>
    None = 0
    OnePhase = 1
    TwoPhase = 2
    ThreePhase = 3
    ThreePhasePlusN = 4

End Enum
