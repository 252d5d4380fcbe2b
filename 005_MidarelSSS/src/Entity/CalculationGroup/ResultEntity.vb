' Carries the outputs of one calculation: design cooling and heating loads, and cooling and
' heating power use per run and summed per month. It also holds yearly load, yearly power, yearly
' heater power, the yearly electricity bill and the seasonal efficiency figures CSPF, HSPF and
' APF. Every member is a Double, so the copy made by Clone is fully independent of the source. The
' typed Clone simply casts the result of the ICloneable implementation.
Namespace Entity.CalculationGroup

    ''' <summary>
    ''' 計算結果情報クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ResultEntity
        Implements ICloneable

        ''' <summary>設計冷房負荷[Wh]</summary>
        Public Property CoolingLoad As Double
        ''' <summary>冷房消費電力量[kWh]</summary>
        Public Property CoolingPowerConsumption As Double
        ''' <summary>冷房電力消費量(月積算)[kWh]</summary>
        Public Property CoolingPowerConsumptionMonth As Double

        ''' <summary>設計暖房負荷[Wh]</summary>
        Public Property HeatingLoad As Double
        ''' <summary>暖房電力消費量[kWh]</summary>
        Public Property HeatingPowerConsumption As Double
        ''' <summary>暖房電力消費量(月積算)[kWh]</summary>
        Public Property HeatingPowerConsumptionMonth As Double

        ''' <summary>年間負荷[kWh]</summary>
        Public Property YearLoad As Double
        ''' <summary>年間消費電力量[kWh]</summary>
        Public Property YearPowerConsumption As Double
        ''' <summary>ヒータ年間電力量[kWh]</summary>
        Public Property YearHeaterElectricPower As Double
        ''' <summary>年間電気代[円]</summary>
        Public Property YearElectricityBill As Double

        ''' <summary>期間成績係数 冷房[-]</summary>
        Public Property CSPF As Double
        ''' <summary>期間成績係数 暖房[-]</summary>
        Public Property HSPF As Double
        ''' <summary>通年エネルギー消費効率[-]</summary>
        Public Property APF As Double

        ''' <summary>
        ''' クローンの作成
        ''' </summary>
        ''' <returns>クローン</returns>
        Public Function Clone() As ResultEntity
            Return DirectCast(CloneableClone(), ResultEntity)
        End Function

        ''' <summary>
        ''' クローンの作成
        ''' </summary>
        ''' <returns>クローン</returns>
        Protected Function CloneableClone() As Object Implements Global.System.ICloneable.Clone
            ' Builds the copy property by property from the auto-property backing fields instead
            ' of using MemberwiseClone; a property added to this class must also be added to this
            ' initializer, or its value in the copy stays at 0.
            Return New ResultEntity With {.CoolingLoad = _CoolingLoad, .CoolingPowerConsumption = _CoolingPowerConsumption, .CoolingPowerConsumptionMonth = _CoolingPowerConsumptionMonth, .HeatingLoad = _HeatingLoad, .HeatingPowerConsumption = _HeatingPowerConsumption, .HeatingPowerConsumptionMonth = _HeatingPowerConsumptionMonth, .YearLoad = _YearLoad, .YearPowerConsumption = _YearPowerConsumption, .YearHeaterElectricPower = _YearHeaterElectricPower, .YearElectricityBill = _YearElectricityBill, .CSPF = _CSPF, .HSPF = _HSPF, .APF = _APF}
        End Function

    End Class

End Namespace
