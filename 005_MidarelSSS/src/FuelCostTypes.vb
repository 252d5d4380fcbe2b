''' <summary>
''' fuel types.
''' </summary>
Public Enum FuelCostTypes
    ''' <summary>
    ''' 電気（エコキュート）.
    ''' </summary>
    Electricity = 0

    ''' <summary>
    ''' ガス.
    ''' </summary>
    Gas = 1

    ''' <summary>
    ''' 灯油.
    ''' </summary>
    Oil = 2

    ''' <summary>
    ''' 薪.
    ''' </summary>
    Wood = 3

    ''' <summary>
    ''' 石炭.
    ''' </summary>
    Coal = 4

    ''' <summary>
    ''' 木質焼料（ウッドペレット）.
    ''' </summary>
    WoodPellets = 5
End Enum
