' Maps a unit series value to a Double offset; the listed series and every other value both return
' 1, so every series gets 1.
Namespace Extensions
Public Module UnitSeriesTypesExtensions

    <System.Runtime.CompilerServices.Extension> _
    Public Function OffSetHeatingThermoOff(ByVal self As UnitSeriesTypes) As Double
        Select Case self
            Case UnitSeriesTypes.Series2, UnitSeriesTypes.Series3, UnitSeriesTypes.Series3Ph, _
                 UnitSeriesTypes.Series4, UnitSeriesTypes.Series4_3Ph, UnitSeriesTypes.Series4_3PhBph, UnitSeriesTypes.Series4_Pf, _
                 UnitSeriesTypes.Series5, UnitSeriesTypes.Series5_3Ph, UnitSeriesTypes.Series5_3PhBph, UnitSeriesTypes.Series5_Pf
                Return 1
            Case Else
                Return 1
        End Select
    End Function

End Module
End Namespace
