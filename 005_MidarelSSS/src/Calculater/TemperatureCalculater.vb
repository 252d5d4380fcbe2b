Imports VALRIVIA.Framework.Util
Imports Midarel.SSS.Common
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.SettingGroup

Namespace Calculater
    ''' <summary>
    ''' 冷却水温度(自動カーブ)の計算クラス
    ''' </summary>
    Public Class TemperatureCalculater

#Region "フィールド定義"
        ''' <summary>プロジェクト情報</summary>
        Private _project As ProjectFileEntity
        ''' <summary>環境設定情報</summary>
        Private _settings As SettingEntity
#End Region

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="project">プロジェクト情報</param>
        ''' <param name="settings">環境設定情報</param>
        Public Sub New(project As ProjectFileEntity, settings As SettingEntity)
            ' The project supplies the equipment selection conditions that SetAutoCurve reads, and
            ' the settings supply the night setback temperature, so both must be set before
            ' WaterTemperatureCalculate is called.
            _project = project
            _settings = settings
        End Sub

        ''' <summary>
        ''' 機種選定条件の5点(-20℃、T1、0℃、T3、20℃)から、通常時とナイトセットバック時の水温カーブを作成します。
        ''' ナイトセットバック時の水温は、ナイトセットバック温度だけ低くします。
        ''' </summary>
        ''' <param name="water">通常時の水温カーブ(作成先)</param>
        ''' <param name="waterNightSetBack">ナイトセットバック時の水温カーブ(作成先)</param>
        ''' <param name="unit">選定条件の温度単位</param>
        Public Sub WaterTemperatureCalculate(water As WaterTemperatureCollection, waterNightSetBack As WaterTemperatureCollection, unit As TemperatureSetting)
            ' The normal curve uses offset 0, and the night setback curve below is built from the
            ' same five conditions, so the two curves differ only by the offset on their water
            ' temperatures.
            SetAutoCurve(water, unit, 0)
            ' Only the water temperatures are lowered: with a setback of 5, a 40 ℃ point on the
            ' normal curve becomes 35 ℃ at the same air temperature.
            SetAutoCurve(waterNightSetBack, unit, _settings.NightSetBackSetting.NightSetBackTemperature)
        End Sub

        ''' <summary>
        ''' 水温を offset 下げた5点から水温カーブを作成します。
        ''' </summary>
        Private Sub SetAutoCurve(water As WaterTemperatureCollection, unit As TemperatureSetting, offset As Double)
            With _project.EquipmentSelectionConditionsEntity
                ' The air temperatures -20, 0 and 20 are fixed, while T1 and T3 come from the
                ' conditions and are converted with offset 0, because the setback moves the curve
                ' down and not sideways.
                water.CalculateAutoCurve(New WaterTemperatureEntity(-20, ToCelsius(.WaterTemperatureLow, unit, offset)), _
                                         New WaterTemperatureEntity(ToCelsius(.T1AirTemperature, unit, 0), ToCelsius(.T1WaterTemperature, unit, offset)), _
                                         New WaterTemperatureEntity(0, ToCelsius(.WaterTemperatureMiddle, unit, offset)), _
                                         New WaterTemperatureEntity(ToCelsius(.T3AirTemperature, unit, 0), ToCelsius(.T3WaterTemperature, unit, offset)), _
                                         New WaterTemperatureEntity(20, ToCelsius(.WaterTemperatureHigh, unit, offset)))
            End With
        End Sub

        ''' <summary>
        ''' 温度を摂氏に換算して offset を引き、整数に丸めます。
        ''' </summary>
        Private Shared Function ToCelsius(temperature As Double, unit As TemperatureSetting, offset As Double) As Integer
            ' The value is converted from the selection unit to Celsius before the offset is
            ' subtracted, so the offset is taken in Celsius; for example, a converted 45.3 less an
            ' offset of 5 gives 40.3, which is rounded to 40.
            Return Convert.ToInt32(NumberUtils.RoundHarf(UnitCalculate.TemperatureCalculate(temperature, unit, TemperatureSetting.Celsius) - offset, 0))
        End Function

    End Class
End Namespace
