Imports VALRIVIA.Framework.Util
Imports Midarel.SSS.Common
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Manager

Namespace Calculater
    ''' <summary>
    ''' 計算結果の表示値(機種選定一覧、帳票)を求めるクラス
    ''' </summary>
    ''' <remarks>熱量と能力は表示単位に換算し、消費電力量[kWh]と費用はそのまま返します。</remarks>
    Public Class DisplayResultCalculater

#Region "フィールド定義"
        ''' <summary>環境設定情報</summary>
        Private _settings As SettingEntity
        ''' <summary>計算マネージャー</summary>
        Private _calculation As CalculationManager
        ''' <summary>年間暖房負荷[kWh]</summary>
        Private _heatingLoad As Double
        ''' <summary>年間冷房負荷[kWh]</summary>
        Private _coolingLoad As Double
        ''' <summary>ヒートポンプが賄った暖房熱量[kWh]</summary>
        Private _coveredHp As Double
        ''' <summary>暖房消費電力量[kWh]</summary>
        Private _heatingPower As Double
        ''' <summary>冷房消費電力量[kWh]</summary>
        Private _coolingPower As Double
        ''' <summary>最低外気温度での余力[kW]</summary>
        Private _spareCapacity As Double
#End Region

        ''' <summary>
        ''' コンストラクタ。計算済みの計算マネージャーから年間の合計を集計します。
        ''' </summary>
        ''' <param name="settings">環境設定情報</param>
        ''' <param name="calc">計算済みの計算マネージャー</param>
        Public Sub New(settings As SettingEntity, calc As CalculationManager)
            ' The settings and the manager are both kept because the formatting, unit and
            ' fuel-cost methods later read the display digits, the ability unit and the
            ' electricity bills from them.
            _settings = settings
            _calculation = calc

            Dim heating As CalculateLogCollection = calc.GetHeatingLogCollection()
            Dim cooling As CalculateLogCollection = calc.GetCoolingLogCollection()
            ' The annual heating load adds normal hours and night-setback hours. The cooling
            ' totals read below have no night-setback part, so only their plain sums are used.
            _heatingLoad = heating.BLHoursSum + heating.BLHoursNightSetBackSum
            ' Heat covered by the heat pump is total capacity-hours minus heater-hours, in both
            ' normal and night-setback periods. For example, 5000 + 500 - 300 - 50 = 5150.
            _coveredHp = heating.TotalCapacityHoursSum + heating.TotalCapacityHoursNightSetBackSum - heating.HeaterHoursSum - heating.HeaterHoursNightSetBackSum
            _heatingPower = heating.PCHoursSum + heating.PCHoursNightSetBackSum
            _coolingLoad = cooling.BLHoursSum
            _coolingPower = cooling.PCHoursSum

            '余力 = 最低外気温度(一覧の先頭)での最大能力 + バックアップヒーター容量 - 負荷
            Dim details As List(Of HeatingDetailInformationEntity) = calc.GetHeatingDetailInformationListAll()
            ' With no detail rows the spare capacity keeps its default of 0, so IsRecommend then
            ' returns True.
            If details.Count > 0 Then
                ' The first row's AbilityMax and BL are divided by 1000 to match the kW scale of
                ' the heater capacity added after them. For example, (8000 - 9000) / 1000 + 2 =
                ' 1.0, which counts as recommended.
                _spareCapacity = (details(0).AbilityMax - details(0).BL) / 1000.0 + calc.GetBackupHeaterCapacity()
            End If
        End Sub

#Region "機種選定一覧"
        ''' <summary>
        ''' 推奨機種か(最低外気温度の負荷をヒートポンプとバックアップヒーターで賄えるか)
        ''' </summary>
        Public ReadOnly Property IsRecommend As Boolean
            Get
                ' Exactly zero spare capacity still counts as recommended; only a shortfall below
                ' zero fails.
                Return _spareCapacity >= 0
            End Get
        End Property

        ''' <summary>
        ''' withCooling selects the heating-plus-cooling total, otherwise heating only. Either
        ''' figure is already in the display unit before rounding and formatting.
        ''' </summary>
        Public Function GetCapacityRequirementFormat(withCooling As Boolean) As String
            Return ToFormat(If(withCooling, GetCapacityRequirement(), GetCapacityRequirementHeating()))
        End Function

        Public Function GetCapacityCoveredHpFormat() As String
            Return ToFormat(GetCapacityCoveredHP())
        End Function

        Public Function GetPowerConsumptionFormat(withCooling As Boolean) As String
            ' Power stays in kWh and, unlike the capacity figures, is not passed through
            ' ToAbility.
            Return ToFormat(If(withCooling, GetPowerConsumption(), GetPowerConsumptionHeating()))
        End Function

        Public Function GetEnergyCostElectricityFormat(withCooling As Boolean) As String
            ' Bills come from the manager unconverted and are only rounded to the display digits.
            Return ToFormat(If(withCooling, _calculation.GetElectricityBill(), _calculation.GetHeatingElectricityBill()))
        End Function

        Public Function GetSeasonalCopFormat(withCooling As Boolean) As String
            ' COP is always shown with two decimals, regardless of DigitSetting.
            Return NumberUtils.RoundHarf(If(withCooling, GetSeasonalCOP(), GetSeasonalCOPHeating()), 2).ToString("F2")
        End Function

        Public Function GetSpareCapacityFormat() As String
            ' Spare capacity is kept in kW and converted to the display unit only here.
            Return ToFormat(ToAbility(_spareCapacity))
        End Function
#End Region

#Region "帳票"
        ''' <summary>年間負荷(暖房 + 冷房)</summary>
        Public Function GetCapacityRequirement() As Double
            Return ToAbility(_heatingLoad + _coolingLoad)
        End Function

        Public Function GetCapacityRequirementHeating() As Double
            Return ToAbility(_heatingLoad)
        End Function

        Public Function GetCapacityRequirementCooling() As Double
            Return ToAbility(_coolingLoad)
        End Function

        ''' <summary>暖房負荷のうちヒートポンプが賄った熱量</summary>
        Public Function GetCapacityCoveredHP() As Double
            Return ToAbility(_coveredHp)
        End Function

        Public Function GetSeasonalCOP() As Double
            ' COP divides the raw kWh totals, not the display-unit values, so it does not depend
            ' on the ability unit setting. For example, 12000 / 4000 = 3.0, and Ratio gives 0 when
            ' nothing was consumed.
            Return Ratio(_heatingLoad + _coolingLoad, _heatingPower + _coolingPower)
        End Function

        Public Function GetSeasonalCOPHeating() As Double
            Return Ratio(_heatingLoad, _heatingPower)
        End Function

        Public Function GetSeasonalCOPCooling() As Double
            Return Ratio(_coolingLoad, _coolingPower)
        End Function

        Public Function GetPowerConsumption() As Double
            ' Returned unrounded in kWh; the caller decides how to round it.
            Return _heatingPower + _coolingPower
        End Function

        Public Function GetPowerConsumptionHeating() As Double
            Return _heatingPower
        End Function

        Public Function GetPowerConsumptionCooling() As Double
            Return _coolingPower
        End Function

        ''' <summary>
        ''' 年間暖房負荷をその燃料で賄ったときの燃料費。電気は電気代です。
        ''' </summary>
        Public Function GetEnergyCostOtherFuelFormat(fuel As FuelCostTypes) As Double
            ' Electricity returns the manager's combined bill unrounded, while the other fuels
            ' below are priced on the heating load only.
            If fuel = FuelCostTypes.Electricity Then Return _calculation.GetElectricityBill()
            ' Other fuels are priced on the heating load after conversion to the display unit,
            ' then rounded to the display digits.
            Return NumberUtils.RoundHarf(GetFuel(fuel).FuelFeeCalculate(GetCapacityRequirementHeating()), _settings.DisplayAndUnitSetting.DigitSetting)
        End Function

        ''' <summary>
        ''' 1年間のランニングコスト(維持費 + その他費用)。billing が True のときは燃料費(電気代)を含めます。
        ''' </summary>
        Public Function GetRunningCostYears(fuel As FuelCostTypes, billing As Boolean) As Double
            Dim template As EnergyTemplateEntity = GetFuel(fuel)
            ' Maintenance and other yearly costs are always included, whatever the billing flag.
            Dim cost As Double = template.MaintenanceCost + template.OtherCostYear
            ' Fuel cost is added only when billing is True; for electricity this is the full
            ' electricity bill. For example, 20000 + 5000 + 80000 = 105000.
            If billing Then cost += GetEnergyCostOtherFuelFormat(fuel)
            Return NumberUtils.RoundHarf(cost, _settings.DisplayAndUnitSetting.DigitSetting)
        End Function
#End Region

#Region "内部処理"
        ''' <summary>
        ''' Any value not matched by a case, Electricity included, falls through to the electricity
        ''' template.
        ''' </summary>
        Private Function GetFuel(fuel As FuelCostTypes) As EnergyTemplateEntity
            With _settings.OtherFuelSetting
                Select Case fuel
                    Case FuelCostTypes.Gas
                        Return .Gas
                    Case FuelCostTypes.Oil
                        Return .Oil
                    Case FuelCostTypes.Wood
                        Return .Wood
                    Case FuelCostTypes.Coal
                        Return .Coal
                    Case FuelCostTypes.WoodPellets
                        Return .WoodPellets
                    Case Else
                        Return .Electricity
                End Select
            End With
        End Function

        ''' <summary>kW(kWh)を表示単位に換算します。</summary>
        Private Function ToAbility(value As Double) As Double
            ' The source unit is fixed at kilowatt, so callers must pass kW or kWh values.
            Return UnitCalculate.AbilityCalculate(value, AbilitySetting.KiloWatt, _settings.DisplayAndUnitSetting.GetAbilityUnitSetting())
        End Function

        ''' <summary>表示桁数で丸めた文字列を返します。</summary>
        Private Function ToFormat(value As Double) As String
            Dim digit As Integer = _settings.DisplayAndUnitSetting.DigitSetting
            ' The format string uses the same digit count as the rounding, so 2 gives "F2" and
            ' 3.14159 becomes "3.14".
            Return NumberUtils.RoundHarf(value, digit).ToString("F" & digit.ToString())
        End Function

        ''' <summary>分母が 0 のときは 0 を返す割り算</summary>
        Private Shared Function Ratio(numerator As Double, denominator As Double) As Double
            ' A zero denominator yields 0 instead of infinity or NaN, so a season with no
            ' consumption shows a COP of 0.
            If denominator = 0 Then Return 0
            Return numerator / denominator
        End Function
#End Region

    End Class
End Namespace
