Namespace Entity.CalculationGroup

    ''' <summary>
    ''' 温度, 時間クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class TemperatureSumEntity

        ''' <summary>温度[℃]</summary>
        Public Property Temperature As Integer

        ''' <summary>時間[hour]</summary>
        Public Property HourSum As Integer

    End Class

End Namespace
