' Draws a five-point curve of water temperature against outdoor air temperature, with both axes
' fixed to input limits chosen by unit series. The limits come from the input limit file named by
' the "InputLimit" application setting and are converted from Celsius. The curve points come from
' RunInformation and are converted from UnitSetting.TemperatureUnitType. Both end up in the
' display temperature unit. The curve runs from the minimum ambient limit through the T1 point, 0
' °C ambient and the T3 point to the maximum ambient limit.
Option Strict On


Imports VALRIVIA.Framework.Globalization
Imports VALRIVIA.Framework.Util

Imports Steema.TeeChart.Styles

Imports Midarel.SSS.Common
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Manager


Namespace UI.Forms.Control.TeeChart

    ''' <summary>
    ''' Construction is only forwarded to AbstractGraph; DrawGraph builds the axes and the single
    ''' curve series each time it runs.
    ''' </summary>
    Public Class AutoCurveSettingGraph

        Inherits AbstractGraph

        ''' <summary>
        ''' Limit keys are built from this prefix plus "_X" for ambient or "_Y" for water.
        ''' "_Powerful" is appended for the series picked out below, for example
        ''' "tctAutoCurve_Y_Powerful".
        ''' </summary>
        Private Const LimitNameAutoCurve As String = "tctAutoCurve"
        Private Const ExtraLimitNamePowerful As String = "Powerful"

        ''' <summary>
        ''' コンストラクタスタブ
        ''' </summary>
        '''<param name="area">描画エリア</param>
        ''' <param name="setting">環境設定情報</param>
        ''' <param name="country">国情報</param>
        ''' <param name="city">地区情報</param>
        ''' <param name="standard">基準情報</param>
        ''' <param name="run">プロジェクト運転情報</param>
        ''' <param name="water">水温情報</param>
        ''' <param name="unit">ユニット情報</param>
        ''' <param name="calc">計算マネージャー</param>
        ''' <param name="unitSetting">単位設定情報</param>
        ''' <param name="displayItems">表示項目</param>
        Public Sub New( _
            ByVal area As Steema.TeeChart.TChart, _
            ByVal name As String, _
            ByVal setting As SettingEntity, _
            ByVal country As CountryInformationEntity, _
            ByVal city As CityInformationEntity, _
            ByVal standard As StandardEntity, _
            ByVal run As EquipmentSelectionConditionsEntity, _
            ByVal water As WaterTemperatureCollection, _
            ByVal unit As EquipmentInformationEntity, _
            ByVal calc As CalculationManager, _
            ByVal unitSetting As UnitSettingEntity, _
            ByVal displayItems As ResourceEntity)

            MyBase.New(area, name, setting, country, city, standard, run, water, unit, calc, unitSetting, displayItems)

        End Sub

        ''' <summary>
        ''' 選択中のユニットに無い容量のグラフを作成する場合に使用するコンストラクタ
        ''' </summary>
        ''' <param name="area">描画エリア</param>
        ''' <param name="setting">環境設定情報</param>
        ''' <param name="country">国情報</param>
        ''' <param name="city">地区情報</param>
        ''' <param name="standard">基準情報</param>
        ''' <param name="water">水温情報</param>
        ''' <param name="project">プロジェクト情報</param>
        ''' <param name="calc">計算管理情報</param>
        Public Sub New( _
            ByVal area As Steema.TeeChart.TChart, _
            ByVal name As String, _
            ByVal setting As SettingEntity, _
            ByVal country As CountryInformationEntity, _
            ByVal city As CityInformationEntity, _
            ByVal standard As StandardEntity, _
            ByVal water As WaterTemperatureCollection, _
            ByVal project As ProjectFileEntity, _
            ByVal calc As CalculationManager, _
            ByVal displayItems As ResourceEntity)

            MyBase.New(area, name, setting, country, city, standard, _
                    water, project, calc, displayItems)

        End Sub

        ''' <summary>
        ''' グラフを描画する
        ''' </summary>
        Public Overrides Sub DrawGraph()
            ' DisplayItems must hold at least two entries, bottom then left title template. Both
            ' receive the temperature unit text as {0}, since both axes show temperatures.
            Dim bottomTemplate As String = DisplayItems.Items(0).Content.ToString()
            Dim leftTemplate As String = DisplayItems.Items(1).Content.ToString()

            GraphArea.Legend.Visible = False

            GraphArea.Axes.Left.Title.Text = String.Format(leftTemplate, Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Temperature))
            GraphArea.Axes.Bottom.Title.Text = String.Format(bottomTemplate, Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Temperature))

            ' A single series carries the whole curve, so it is hidden from the legend and the
            ' legend itself is switched off.
            Dim autoCurve As Line = New Line(GraphArea.Chart)
            autoCurve.ShowInLegend = False

            '入力上下限マネージャー
            Dim inputLimitManager As InputLimitManager = New InputLimitManager(VALRIVIA.Framework.Util.AppUtils.GetAppSetting("InputLimit"))

            '入力上下限情報を取得する
            Dim inputLimit As InputLimitCollection = CType(inputLimitManager.Read(), InputLimitCollection)

            Dim Ambient As InputLimitEntity = New InputLimitEntity() With {.InputMax = 20, .InputMin = -20}
            Dim Water As InputLimitEntity = New InputLimitEntity() With {.InputMax = 55, .InputMin = 20}

            ''シリーズ別に保留
            Select Case UnitCost.OutdoorUnit.UnitSeries
                ' Series4_Pf, Series5_Pf and Series5_Pf3Ph read the Powerful keys; every other
                ' unit series reads the plain "_X" and "_Y" keys.
                Case UnitSeriesTypes.Series4_Pf, UnitSeriesTypes.Series5_Pf, UnitSeriesTypes.Series5_Pf3Ph
                    Ambient = inputLimit.GetInputLimitEntity(String.Format("{0}_X_{1}", LimitNameAutoCurve, ExtraLimitNamePowerful))
                    Water = inputLimit.GetInputLimitEntity(String.Format("{0}_Y_{1}", LimitNameAutoCurve, ExtraLimitNamePowerful))
                Case Else
                    Ambient = inputLimit.GetInputLimitEntity(String.Format("{0}_X", LimitNameAutoCurve))
                    Water = inputLimit.GetInputLimitEntity(String.Format("{0}_Y", LimitNameAutoCurve))
            End Select

            'Y軸
            GraphArea.Axes.Left.Automatic = False
            ' Water limits set the Y range and ambient limits the X range. Automatic is turned off
            ' first so TeeChart keeps these values instead of fitting the curve data.
            GraphArea.Axes.Left.Maximum = UnitCalculate.TemperatureCalculate(Water.InputMax, TemperatureSetting.Celsius, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting())
            GraphArea.Axes.Left.Minimum = UnitCalculate.TemperatureCalculate(Water.InputMin, TemperatureSetting.Celsius, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting())

            'X軸
            GraphArea.Axes.Bottom.Automatic = False
            GraphArea.Axes.Bottom.Maximum = UnitCalculate.TemperatureCalculate(Ambient.InputMax, TemperatureSetting.Celsius, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting())
            GraphArea.Axes.Bottom.Minimum = UnitCalculate.TemperatureCalculate(Ambient.InputMin, TemperatureSetting.Celsius, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting())

            ' The end points reuse the ambient limits, so the curve spans the whole X axis.
            ' defaultT3 is 0 °C converted to the display unit and is the fixed X of the middle
            ' point.
            Dim bottomMin As Double = UnitCalculate.TemperatureCalculate(Ambient.InputMin, TemperatureSetting.Celsius, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting())
            Dim defaultT3 As Double = Convert.ToDouble(UnitCalculate.TemperatureCalculate(0D, TemperatureSetting.Celsius, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting()))
            Dim bottomMax As Double = UnitCalculate.TemperatureCalculate(Ambient.InputMax, TemperatureSetting.Celsius, Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting())

            ' The first point pairs the left edge with WaterTemperatureLow and the last pairs the
            ' right edge with WaterTemperatureHigh; only their water values come from
            ' RunInformation.
            autoCurve.Add(bottomMin, _
                    UnitCalculate.TemperatureCalculate(RunInformation.WaterTemperatureLow, _
                            UnitSetting.TemperatureUnitType, _
                            Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting()))

            ' T1 and T3 supply both coordinates. Points are added as left edge, T1, 0 °C, T3,
            ' right edge. With limits -20 and 20, T1 at -10 and T3 at 10 shown in Celsius, the X
            ' values are -20, -10, 0, 10, 20.
            autoCurve.Add(UnitCalculate.TemperatureCalculate(RunInformation.T1AirTemperature, _
                            UnitSetting.TemperatureUnitType, _
                            Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting()), _
                            UnitCalculate.TemperatureCalculate(RunInformation.T1WaterTemperature, _
                            UnitSetting.TemperatureUnitType, _
                            Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting()))

            '中間点は外気温0℃で固定
            autoCurve.Add(defaultT3, _
                    UnitCalculate.TemperatureCalculate(RunInformation.WaterTemperatureMiddle, _
                            UnitSetting.TemperatureUnitType, _
                            Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting()))

            autoCurve.Add(UnitCalculate.TemperatureCalculate(RunInformation.T3AirTemperature, _
                            UnitSetting.TemperatureUnitType, _
                            Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting()), _
                            UnitCalculate.TemperatureCalculate(RunInformation.T3WaterTemperature, _
                            UnitSetting.TemperatureUnitType, _
                            Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting()))

            ' The last point closes the curve at the maximum ambient limit, matching the right end
            ' of the X axis.
            autoCurve.Add(bottomMax, _
                    UnitCalculate.TemperatureCalculate(RunInformation.WaterTemperatureHigh, _
                            UnitSetting.TemperatureUnitType, _
                            Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting()))
        End Sub

    End Class

End Namespace
