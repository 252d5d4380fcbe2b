' Plots a year of hourly outdoor temperatures on the chart. The temperatures are split into a
' cooling series and two heating series, and each series only gets points inside its run period
' and weekly run hours. Flat thermo-off threshold lines are drawn across the whole year. The
' constructors only forward their arguments to AbstractGraph, and all drawing happens in
' DrawGraph. DrawGraph reads titles and series names from DisplayItems, fills every series in one
' pass over CityInformation.Temperature, and fixes the left axis range last. A transparent
' background series gets a point for every hour, and its first and last X values set the span of
' the threshold lines.
Option Strict On


Imports System.Globalization

Imports VALRIVIA.Framework.Globalization

Imports Steema.TeeChart
Imports Steema.TeeChart.Drawing
Imports Steema.TeeChart.Renderers
Imports Steema.TeeChart.Styles

Imports Midarel.SSS.Common
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Manager


Namespace UI.Forms.Control.TeeChart

    ''' <summary>
    ''' Every series is created and attached to GraphArea.Chart inside DrawGraph; the class keeps no
    ''' fields of its own beyond what AbstractGraph holds.
    ''' </summary>
    Public Class AnnualTemperatureVariationTrendGraph

        Inherits AbstractGraph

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
            ByVal area As TChart, _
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
            ByVal area As TChart, _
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

            '温度設定を取得する
            Dim tempSetting As TemperatureSetting = _
                    Settings.DisplayAndUnitSetting.GetTemperatureUnitSetting()

            ' DisplayItems must hold at least six entries in this order: bottom title, left title
            ' template, cooling name, heating name, cooling thermo-off name and heating thermo-off
            ' name. The left template receives the temperature unit text as {0}.
            Dim bottomTemplate As String = DisplayItems.Items(0).Content.ToString()

            Dim leftTemplate As String = DisplayItems.Items(1).Content.ToString()
            Dim coolingName As String = DisplayItems.Items(2).Content.ToString()
            Dim heatingName As String = DisplayItems.Items(3).Content.ToString()
            Dim thermoCoolingName As String = DisplayItems.Items(4).Content.ToString()
            Dim thermoHeatingName As String = DisplayItems.Items(5).Content.ToString()

            '左軸表示項目を設定する
            GraphArea.Axes.Left.Title.Text = _
                    String.Format(leftTemplate, _
                            Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Temperature))
            '下軸表記を設定する
            GraphArea.Axes.Bottom.Title.Text = bottomTemplate

            ' The background series is invisible and kept out of the legend. Its zero value at
            ' every hour gives the chart a point for each record, and its first and last X values
            ' later bound the threshold lines.
            Dim background As New Line(GraphArea.Chart) With {.ShowInLegend = False, .Color = Color.Transparent}
            Dim coolingSuspendGroup As New Line(GraphArea.Chart)
            Dim heatingFirstSpot As New Line(GraphArea.Chart)
            Dim heatingSecondSpot As New Line(GraphArea.Chart)
            Dim coolingThermoOff As New Line(GraphArea.Chart)
            Dim heatingThermoOff As New Line(GraphArea.Chart)

            ' X values are DateTime points that all share one year, so the bottom labels show only
            ' month, day and time.
            GraphArea.Axes.Bottom.Labels.DateTimeFormat = "MM/dd HH:mm"

            '系列設定を決定する
            heatingFirstSpot.Title = heatingName
            heatingFirstSpot.Color = HeatingColor

            ' The second heating period is a separate series with a "2" suffix, hidden from the
            ' legend. The legend therefore shows one heating entry, while the two periods stay
            ' separate lines that are never joined to each other.
            heatingSecondSpot.Title = heatingName & "2"
            heatingSecondSpot.ShowInLegend = False
            heatingSecondSpot.Color = HeatingColor

            coolingSuspendGroup.Title = coolingName
            coolingSuspendGroup.Color = CoolingColor

            heatingThermoOff.Title = thermoHeatingName
            heatingThermoOff.Color = Color.Yellow
            heatingThermoOff.LinePen.Width = 2

            coolingThermoOff.Title = thermoCoolingName
            coolingThermoOff.Color = Color.Green
            coolingThermoOff.LinePen.Width = 2

            ' Only legend visibility follows UseCoolingCheck; cooling points are still added
            ' whenever the hour falls in the cooling period or all-year mode is on.
            coolingSuspendGroup.ShowInLegend = RunInformation.UseCoolingCheck
            coolingThermoOff.ShowInLegend = RunInformation.UseCoolingCheck
            Dim heatingFirstPoint As DateTime
            Dim heatingSecondPoint As DateTime
            Dim coolingSuspendPoint As DateTime

            For Each temp As TemperatureEntity In CityInformation.Temperature

                ' Builds the timestamp in the year of HeatingRunTimeStart, whatever the record's
                ' own origin, and moves the hour down by one. For example, Month 3, Day 5, Hour 14
                ' with start year Y gives "Y/3/5 13:00:00", which is parsed with the invariant
                ' culture as 5 March 13:00.
                Dim targetDay As DateTime = _
                        Convert.ToDateTime( _
                            String.Format("{0}/{1}/{2} {3}:00:00", _
                                    RunInformation.HeatingRunTimeStart.Year, temp.Month, temp.Day, temp.Hour - 1), _
                                        CultureInfo.InvariantCulture)

                background.Add(targetDay, CDbl(0))

                ' The same timestamp is tested against three separate periods, so one hour can
                ' produce points in the cooling series and in both heating series.
                coolingSuspendPoint = targetDay
                heatingFirstPoint = targetDay
                heatingSecondPoint = targetDay

                ' An hour counts for cooling when it lies between CoolingRunTimeStart and
                ' CoolingRunTimeEnd inclusive, or whenever UseAllYearCheck is set. It is then kept
                ' only if the weekly schedule for that weekday and hour is RunTypes.Run, so hours
                ' off the schedule get no point at all.
                If (RunInformation.CoolingRunTimeStart <= coolingSuspendPoint AndAlso _
                    coolingSuspendPoint <= RunInformation.CoolingRunTimeEnd) OrElse _
                    RunInformation.UseAllYearCheck Then
                    If RunInformation.GetCoolingRun(coolingSuspendPoint.DayOfWeek, coolingSuspendPoint.Hour) = RunTypes.Run Then
                        ' Inside a run hour, the temperature is plotted, converted from Celsius to
                        ' the display unit, only when the stored value is at or above
                        ' CoolingThermoOffTemperature. Otherwise an empty Nullable adds a point
                        ' with no value, which breaks the line.
                        coolingSuspendGroup.Add(targetDay, If(temp.Temperature >= RunInformation.CoolingThermoOffTemperature, New Nullable(Of Double)(temp.GetTemperature(TemperatureSetting.Celsius, tempSetting)), New System.Nullable(Of Double)()))
                    End If
                End If

                ' Heating applies the same test to the first heating window and the heating weekly
                ' schedule, but keeps temperatures at or below HeatingThermoOffTemperature.
                If (RunInformation.HeatingRunTimeStart <= heatingFirstPoint AndAlso _
                        heatingFirstPoint <= RunInformation.HeatingRunTimeEnd) OrElse _
                        RunInformation.UseAllYearCheck Then
                    If RunInformation.GetHeatingRun(heatingFirstPoint.DayOfWeek, heatingFirstPoint.Hour) = RunTypes.Run Then
                        'サーモオフ
                        heatingFirstSpot.Add(targetDay, If(temp.Temperature <= RunInformation.HeatingThermoOffTemperature, New Nullable(Of Double)(temp.GetTemperature(TemperatureSetting.Celsius, tempSetting)), New System.Nullable(Of Double)()))
                    End If
                End If

                ' The second heating window shares the heating schedule and threshold with the
                ' first; only its date range differs.
                If (RunInformation.HeatingRunTimeStart2 <= heatingSecondPoint AndAlso _
                     heatingSecondPoint <= RunInformation.HeatingRunTimeEnd2) OrElse _
                     RunInformation.UseAllYearCheck Then
                    If RunInformation.GetHeatingRun(heatingSecondPoint.DayOfWeek, heatingSecondPoint.Hour) = RunTypes.Run Then
                        'サーモオフ
                        heatingSecondSpot.Add(targetDay, If(temp.Temperature <= RunInformation.HeatingThermoOffTemperature, New Nullable(Of Double)(temp.GetTemperature(TemperatureSetting.Celsius, tempSetting)), New System.Nullable(Of Double)()))
                    End If
                End If

            Next temp

            ' When the heating and cooling thresholds are equal, inter is the left-axis value span
            ' divided by 0.9 times the chart height; otherwise it is 0. The heating line is then
            ' moved down and the cooling line up by inter so they do not overlap. Example: axis
            ' values from -10 to 30 on a 400-pixel chart give 40 / 360, about 0.11. MaxYValue and
            ' MinYValue here cover only the points added so far.
            Dim inter As Double = If(RunInformation.HeatingThermoOffTemperature = _
                    RunInformation.CoolingThermoOffTemperature, _
                    (GraphArea.Axes.Left.MaxYValue - GraphArea.Axes.Left.MinYValue) / (GraphArea.Height * 0.9), 0)

            ' The heating threshold line runs flat from the first to the last background hour, so
            ' it needs at least one temperature record. It is always drawn, while the cooling line
            ' is drawn only when UseCoolingCheck is set.
            heatingThermoOff.Add(background.XValues.First, _
                    RunInformation.HeatingThermoOffTemperature - inter)
            heatingThermoOff.Add(background.XValues.Last, _
                    RunInformation.HeatingThermoOffTemperature - inter)

            If RunInformation.UseCoolingCheck Then

                coolingThermoOff.Add(background.XValues.First, _
                        RunInformation.CoolingThermoOffTemperature + inter)
                coolingThermoOff.Add(background.XValues.Last, _
                        RunInformation.CoolingThermoOffTemperature + inter)

            End If

            'Y軸上下限自動設定をOffにする
            GraphArea.Axes.Left.Automatic = False

            'Y軸上下限を現在の値に設定する
            GraphArea.Axes.Left.Maximum = CDbl(GraphArea.Axes.Left.MaxYValue)
            ' Automatic is switched off first so the fixed limits hold, and the limits are read
            ' now so they also cover the threshold lines. Each pixel offset is 1 plus the chart
            ' height over 100, rounded to even by Convert.ToInt32. A 350-pixel height gives 3.5,
            ' rounded to 4, for an offset of 5; a 250-pixel height gives 2.5, rounded to 2, for an
            ' offset of 3.
            GraphArea.Axes.Left.MaximumOffset = 1 + Convert.ToInt32(GraphArea.Height / 100)

            GraphArea.Axes.Left.Minimum = CDbl(GraphArea.Axes.Left.MinYValue)
            ' The bottom margin uses the same height-based offset as the top, so the padding is
            ' symmetric.
            GraphArea.Axes.Left.MinimumOffset = 1 + Convert.ToInt32(GraphArea.Height / 100)
        End Sub

    End Class

End Namespace
