''' <summary>
''' Unit type.
''' </summary>
Public Enum UnitTypes
    ''' <summary>
    ''' Only None is explicit. The rest count on from it, Temperature 1 through Other 7, so each
    ''' is one above its InputLimitTypes counterpart.
    ''' </summary>
    None = 0

    ''' <summary>
    ''' Temperature.
    ''' </summary>
    Temperature

    ''' <summary>
    ''' Diameter.
    ''' </summary>
    Diameter

    ''' <summary>
    ''' weight.
    ''' </summary>
    Weight

    ''' <summary>
    ''' capacity.
    ''' </summary>
    Ability

    ''' <summary>
    ''' calorie.
    ''' </summary>
    Calorie

    ''' <summary>
    ''' currency.
    ''' </summary>
    Currency
    ''' <summary>
    ''' other unit.
    ''' </summary>
    Other

End Enum
