''' <summary>
''' capacity.
''' </summary>
Public Enum CapacityTypes
    None = 0
    ''' <summary>
    ''' Values follow declaration order, not size, so Unit4_5kW is 5.
    ''' </summary>
    Unit8kW = 1
    Unit11kW = 2
    Unit14kW = 3
    Unit16kW = 4
    Unit4_5kW = 5
End Enum
