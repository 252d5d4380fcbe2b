' Builds the annual CO2 emissions bar chart. The first column is electricity, followed by one
' column for each heating fuel whose UseCheck is set, in the order gas, oil, wood, coal, wood
' pellets. DrawGraph reads the axis titles and category names from DisplayItems by position and
' sums the heating and cooling log hours from Calculation. It converts those sums with
' UnitCalculate.AbilityCalculate and passes the results to each fuel setting's
' Co2EmissionCalculate. A hidden Line series carries the category names for the X axis, while two
' stacked Bar series carry the values, and a GraphShowSettings value in GraphArea.Tag decides
' whether cooling electricity is stacked on the electricity column.
Imports BTIS.MetaDraw2
Imports VALRIVIA.Framework.Util
Imports VALRIVIA.Framework.Globalization
Imports VALRIVIA.Framework.Globalization.Localizer
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Common
Imports Midarel.SSS.Manager
Imports Midarel.SSS.UI.Forms.Control.MetaDraw
Imports Midarel.SSS.UI.Forms.Control.SpreadSheetGear
Imports Midarel.SSS.UI.Forms.Control.TeeChart

Namespace UI.Forms.Control.TeeChart

    ''' <summary>
    ''' 年間CO2排出量を提供します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Co2EmissionsPerYearGraph : Inherits AbstractGraph

#Region " コンストラクタ(一括計算モード)"
        ''' <summary>
        ''' 年間CO2排出量を初期化します。
        ''' </summary>
        ''' <param name="area">グラフ描画領域</param>
        ''' <param name="name">新規につけるグラフの名称</param>
        ''' <param name="setting">システム設定</param>
        ''' <param name="country">国情報</param>
        ''' <param name="city">都市情報</param>
        '''<param name="standard">冷暖房用途</param>
        '''<param name="run">選択条件</param>
        '''<param name="water">回帰式で使用されている水温設定群</param>
        '''<param name="unit">機器情報</param>
        ''' <param name="calc">計算パラメータ</param>
        ''' <param name="unitSetting">設定単位保持用情報</param>
        ''' <param name="displayItems">表示項目設定情報</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity,
                       ByVal city As CityInformationEntity, ByVal standard As StandardEntity, ByVal run As EquipmentSelectionConditionsEntity,
                       ByVal water As WaterTemperatureCollection, ByVal unit As EquipmentInformationEntity, ByVal calc As CalculationManager,
                       ByVal unitSetting As UnitSettingEntity, ByVal displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, run, water, unit, calc, unitSetting, displayItems)
        End Sub
#End Region

#Region " コンストラクタ(標準計算モード)"
        ''' <summary>
        ''' Standard-mode constructor: takes a project file in place of the selection conditions,
        ''' equipment and unit-setting arguments, and forwards the rest to AbstractGraph.
        ''' </summary>
        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity,
                       ByVal city As CityInformationEntity, ByVal standard As StandardEntity,
                       ByVal water As WaterTemperatureCollection, ByVal project As ProjectFileEntity, ByVal calc As CalculationManager, ByVal displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, water, project, calc, displayItems)
        End Sub
#End Region

#Region " グラフ描画"
        ''' <summary>
        ''' グラフ内容を描画する
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub DrawGraph()
            ' Falls back to OnlyHeating when Tag is Nothing or holds any other type, so a caller
            ' that never sets Tag gets the heating-only chart.
            Dim _showSetting As GraphShowSettings = GraphShowSettings.OnlyHeating
            If TypeOf Me.GraphArea.Tag Is GraphShowSettings Then
                _showSetting = DirectCast(Me.GraphArea.Tag, GraphShowSettings)
            End If

            '項目リストを取得
            Dim _axisXName = DisplayItems.Items(0).Content.ToString
            ' DisplayItems must hold at least eight entries: 0 is the X title, 1 the Y title
            ' format, and 2 to 7 the names for electricity, gas, oil, wood, coal and wood pellets.
            Dim _axisYName = DisplayItems.Items(1).Content.ToString
            Dim _namePart2 = DisplayItems.Items(2).Content.ToString
            Dim _namePart3 = DisplayItems.Items(3).Content.ToString
            Dim _namePart4 = DisplayItems.Items(4).Content.ToString
            Dim _namePart5 = DisplayItems.Items(5).Content.ToString
            Dim _namePart6 = DisplayItems.Items(6).Content.ToString
            Dim _namePart7 = DisplayItems.Items(7).Content.ToString

            Dim _title As String

            ' The Y title is a format string whose {0} receives the weight unit text from the
            ' display settings.
            _title = String.Format(_axisYName, Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Weight))

            GraphArea.Axes.Left.Title.Text = _title

            ' String.Format is called with no arguments, so any literal brace in the X title text
            ' must be doubled.
            GraphArea.Axes.Bottom.Title.Text = String.Format(_axisXName)

            With GraphArea.Axes.Bottom
                .MinimumOffset = 0
                .MinorTicks.Visible = False
                ' An increment of 1 gives each category column its own tick.
                .Increment = 1
            End With

            '実数を表示するためダミーのグラフを作成、非表示に設定
            Dim _dummyLine As New Line(GraphArea.Chart)
            ' Every category adds a point of value 0 with its name as label, so point k of this
            ' line names column k. Being transparent and left out of the legend, it shows only
            ' through the X axis labels.
            _dummyLine.ShowInLegend = False
            _dummyLine.Color = Color.Transparent

            Dim _bar As New Bar(GraphArea.Chart)
            ' _bar holds the electricity value and every enabled fuel; _bar2 receives only the
            ' cooling value, stacked on column 0 when cooling is shown.
            Dim _bar2 As New Bar(GraphArea.Chart)

            '見栄え用に設定を反映させる
            _bar.Marks.Callout.Distance = 0
            _bar.Marks.Font.Name = Me.FontName
            _bar.MultiBar = MultiBars.Stacked
            _bar.ShowInLegend = False
            '2本目を定義
            _bar2.Marks.Callout.Distance = 0
            _bar2.Marks.Font.Name = Me.FontName
            _bar2.MultiBar = MultiBars.Stacked
            _bar2.ShowInLegend = False

            GraphArea.Axes.Left.Labels.Style = AxisLabelStyle.Auto
            GraphArea.Axes.Bottom.Labels.Style = AxisLabelStyle.Auto
            GraphArea.Legend.Visible = False
            ' ColorEach gives each fuel column its own color; the WithCooling branch sets
            ' HeatingColor on the electricity point explicitly.
            _bar.ColorEach = True

            '冷暖房符号取得。
            Dim dtHeatingLogCollection As CalculateLogCollection = Calculation.GetHeatingLogCollection
            '暖房燃料年間消費量
            Dim dbHeatingAbility As Double = UnitCalculate.AbilityCalculate((dtHeatingLogCollection.BLHoursSum + dtHeatingLogCollection.BLHoursNightSetBackSum), AbilitySetting.KiloWatt, Settings.DisplayAndUnitSetting.GetAbilityUnitSetting)
            '暖房電力年間消費量
            Dim dbHeatingPowerAbility As Double = UnitCalculate.AbilityCalculate((dtHeatingLogCollection.PCHoursSum + dtHeatingLogCollection.PCHoursNightSetBackSum),
                                                                                 AbilitySetting.KiloWatt, Settings.DisplayAndUnitSetting.GetAbilityUnitSetting)
            ' Cooling logs are read in every mode but only used by the WithCooling branch.
            Dim dtCoolingLogCollection As CalculateLogCollection = Calculation.GetCoolingLogCollection
            '冷房電力年間消費量
            Dim dbCoolingPowerAbility As Double = UnitCalculate.AbilityCalculate((dtCoolingLogCollection.PCHoursSum + dtCoolingLogCollection.PCHoursNightSetBackSum),
                                                                                 AbilitySetting.KiloWatt, Settings.DisplayAndUnitSetting.GetAbilityUnitSetting)

            'グラフに追加
            Dim round As Integer = 0

            ' Electricity CO2 is based on the heating power consumption and rounded to 0 decimals,
            ' so every value and label on this chart is a whole number.
            Dim roundValue As Double = NumberUtils.RoundHarf(Settings.OtherFuelSetting.Electricity.Co2EmissionCalculate(dbHeatingPowerAbility), round)

            ' In the OnlyHeating and WithCooling cases, index 0 of _bar is electricity and the
            ' fuel points appended below start at index 1. A Tag value other than these two adds
            ' no electricity point.
            _dummyLine.Add(0, _namePart2)
            '積み上げ
            If _showSetting = GraphShowSettings.OnlyHeating Then
                _bar.Add(roundValue)
                _bar(0).Label = roundValue.ToString
            ElseIf _showSetting = GraphShowSettings.WithCooling Then
                ' With cooling, the heating part's mark is hidden and the cooling part's mark
                ' shows the column total: heating 120 plus cooling 80 gives one column labelled
                ' 200.
                _bar.Add(roundValue, HeatingColor)
                _bar.Marks.Items(0).Visible = False
                Dim d As Double = NumberUtils.RoundHarf(Settings.OtherFuelSetting.Electricity.Co2EmissionCalculate(dbCoolingPowerAbility), round)
                _bar2.Add(d, CoolingColor)
                _bar2(0).Label = (roundValue + d).ToString
            End If

            '暖房燃料使用の場合
            If Settings.OtherFuelSetting.Gas.UseCheck Then
                ' Fuel emissions use the BLHoursSum-based heating consumption, not the power
                ' consumption. Each enabled fuel appends one point and labels _bar.Count - 1, the
                ' point just added; with only oil and coal enabled, oil lands at index 1 and coal
                ' at index 2.
                roundValue = NumberUtils.RoundHarf(Settings.OtherFuelSetting.Gas.Co2EmissionCalculate(dbHeatingAbility), round)
                _dummyLine.Add(0, _namePart3)
                _bar.Add(roundValue)
                _bar(_bar.Count - 1).Label = roundValue.ToString

            End If
            '暖房燃料使用の場合
            If Settings.OtherFuelSetting.Oil.UseCheck Then
                roundValue = NumberUtils.RoundHarf(Settings.OtherFuelSetting.Oil.Co2EmissionCalculate(dbHeatingAbility), round)
                _dummyLine.Add(0, _namePart4)
                _bar.Add(roundValue)
                _bar(_bar.Count - 1).Label = roundValue.ToString

            End If
            '暖房燃料使用の場合
            If Settings.OtherFuelSetting.Wood.UseCheck Then
                roundValue = NumberUtils.RoundHarf(Settings.OtherFuelSetting.Wood.Co2EmissionCalculate(dbHeatingAbility), round)
                _dummyLine.Add(0, _namePart5)
                _bar.Add(roundValue)
                _bar(_bar.Count - 1).Label = roundValue.ToString

            End If

            '暖房燃料使用の場合
            If Settings.OtherFuelSetting.Coal.UseCheck Then
                roundValue = NumberUtils.RoundHarf(Settings.OtherFuelSetting.Coal.Co2EmissionCalculate(dbHeatingAbility), round)
                _dummyLine.Add(0, _namePart6)
                _bar.Add(roundValue)
                _bar(_bar.Count - 1).Label = roundValue.ToString

            End If

            ' Wood pellets follow the same pattern as the other fuels and come last when enabled.
            If Settings.OtherFuelSetting.WoodPellets.UseCheck Then
                roundValue = NumberUtils.RoundHarf(Settings.OtherFuelSetting.WoodPellets.Co2EmissionCalculate(dbHeatingAbility), round)
                _dummyLine.Add(0, _namePart7)
                _bar.Add(roundValue)
                _bar(_bar.Count - 1).Label = roundValue.ToString

            End If

            '左右と上下の目盛りの最大値の余裕分を設定する。
            GraphArea.Axes.Left.AutomaticMaximum = False
            ' The maximum is pinned to the largest plotted value, then MaximumOffset adds twice
            ' the mark arrow length in pixels so the marks above the tallest column stay inside
            ' the chart.
            GraphArea.Axes.Left.Maximum = GraphArea.Axes.Left.MaxYValue
            GraphArea.Axes.Left.MaximumOffset = _bar.Marks.ArrowLength * 2

        End Sub
#End Region

    End Class
End Namespace
