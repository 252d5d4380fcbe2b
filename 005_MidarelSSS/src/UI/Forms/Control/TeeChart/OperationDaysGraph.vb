' Counts how many days in the city's hourly temperature data have at least one cooling hour and at
' least one heating hour, then shows both counts as two colored bars. A day counts for cooling
' when some hour inside the cooling period is at or above the cooling thermo-off temperature and
' the weekly schedule has cooling running at that hour. Heating is counted the same way over
' either heating period, or over the whole year when the all-year option is set, with the
' temperature at or below the heating thermo-off value. Records are walked in order, and a day is
' tallied when the next record's day number differs.
Imports Steema.TeeChart.Styles
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Manager
Imports Midarel.SSS.Entity
Imports VALRIVIA.Framework.Globalization
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Entity.CalculationGroup
Imports Steema.TeeChart.Drawing

Namespace UI.Forms.Control.TeeChart
    Public Class OperationDaysGraph
        Inherits AbstractGraph
        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity, ByVal city As CityInformationEntity, ByVal standard As StandardEntity, ByVal run As EquipmentSelectionConditionsEntity, ByVal water As WaterTemperatureCollection, ByVal unit As EquipmentInformationEntity, ByVal calc As CalculationManager, ByVal unitSetting As UnitSettingEntity, ByVal displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, run, water, unit, calc, unitSetting, displayItems)
        End Sub

        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity, ByVal city As CityInformationEntity, ByVal standard As StandardEntity, ByVal water As WaterTemperatureCollection, ByVal project As ProjectFileEntity, ByVal calc As CalculationManager, ByVal displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, water, project, calc, displayItems)
        End Sub

        Public Overrides Sub DrawGraph()
            Dim strTitleHorizon As String = String.Empty
            Dim strTitleVertical As String = DisplayItems.Items(1).Content.ToString
            Dim strLegendCooling As String = DisplayItems.Items(2).Content.ToString
            Dim strLegendHeating As String = DisplayItems.Items(3).Content.ToString


            GraphArea.Axes.Left.Title.Text = strTitleVertical
            GraphArea.Axes.Bottom.Title.Text = strTitleHorizon

            With GraphArea.Axes.Bottom
                .MinimumOffset = 0
                CType(.MinorTicks, ChartPen).Visible = False
            End With

            ' A hidden, zero-valued line at x 1 and 2 supplies only the cooling and heating labels
            ' for the two bar positions.
            Dim sLine As New Steema.TeeChart.Styles.Line(GraphArea.Chart)
            sLine.ShowInLegend = False

            sLine.Add(1, 0.0F, strLegendCooling)
            sLine.Add(2, 0.0F, strLegendHeating)


            Dim series As Steema.TeeChart.Styles.Bar = New Bar(GraphArea.Chart)
            series.ShowInLegend = False
            series.Marks.Font.Name = Me.FontName

            Dim valueSum As Double = 0.0F


            Dim HeatingDayCount As Integer = 0
            Dim CoolingDayCount As Integer = 0
            Dim isDayCoolingAdd As Boolean = False
            Dim isDayHeatingAdd As Boolean = False

            Dim isDayCooling As Boolean = False
            Dim isDayHeating As Boolean = False
            Dim isManualCooling As Boolean = RunInformation.UseCoolingCheck

            ' Starting at zero makes the first record always open a new day; both flags are still
            ' false then, so nothing is counted.
            Dim day As Integer = 0

            For lInt As Integer = 0 To CityInformation.Temperature.Count - 1
                Dim temp As TemperatureEntity = CityInformation.Temperature(lInt)
                ' A day ends when the day number changes, so records of one date must be
                ' contiguous.
                If day <> temp.Day Then
                    If isDayCoolingAdd = True Then CoolingDayCount += 1
                    If isDayHeatingAdd = True Then HeatingDayCount += 1
                    day = temp.Day
                    isDayCoolingAdd = False
                    isDayHeatingAdd = False
                End If

                ' Temperature hours are treated as 1-based, so hour 14 maps to 13:00. The year
                ' comes from the heating start for both cooling and heating comparisons. The
                ' string is parsed with the invariant culture so its year/month/day order reads
                ' the same on every system.
                Dim targetDateTime As DateTime = Convert.ToDateTime(String.Format("{0}/{1}/{2} {3}:00:00", RunInformation.HeatingRunTimeStart.Year, temp.Month, temp.Day, temp.Hour - 1), System.Globalization.CultureInfo.InvariantCulture)

                ' Once a day is flagged, its remaining hours skip the check, because one
                ' qualifying hour is enough.
                If isDayCoolingAdd = False Then
                    If RunInformation.CoolingRunTimeStart <= targetDateTime AndAlso RunInformation.CoolingRunTimeEnd >= targetDateTime Then
                        '日時内の場合
                        '温度条件、運転条件を満たしている場合
                        If temp.Temperature >= RunInformation.CoolingThermoOffTemperature AndAlso RunInformation.GetCoolingRun(targetDateTime.DayOfWeek, targetDateTime.Hour) = RunTypes.Run Then
                            isDayCoolingAdd = True
                        End If
                    End If
                End If

                If isDayHeatingAdd = False Then
                    ' The all-year option bypasses the heating date range but not the temperature
                    ' and schedule tests.
                    If (RunInformation.HeatingRunTimeStart <= targetDateTime AndAlso RunInformation.HeatingRunTimeEnd >= targetDateTime) OrElse RunInformation.UseAllYearCheck = True Then
                        '日時内の場合
                        '温度条件、運転条件を満たしている場合
                        If temp.Temperature <= RunInformation.HeatingThermoOffTemperature AndAlso RunInformation.GetHeatingRun(targetDateTime.DayOfWeek, targetDateTime.Hour) = RunTypes.Run Then
                            isDayHeatingAdd = True
                        End If
                    End If
                End If
                ' The second heating period is tried only when the first period did not already
                ' flag the day.
                If isDayHeatingAdd = False Then
                    If (RunInformation.HeatingRunTimeStart2 <= targetDateTime AndAlso RunInformation.HeatingRunTimeEnd2 >= targetDateTime) OrElse RunInformation.UseAllYearCheck = True Then
                        '日時内の場合
                        '温度条件、運転条件を満たしている場合
                        If temp.Temperature <= RunInformation.HeatingThermoOffTemperature AndAlso RunInformation.GetHeatingRun(targetDateTime.DayOfWeek, targetDateTime.Hour) = RunTypes.Run Then
                            isDayHeatingAdd = True
                        End If
                    End If
                End If

            Next
            ' The final day has no following record to trigger its count.
            If isDayCoolingAdd = True Then CoolingDayCount += 1
            If isDayHeatingAdd = True Then HeatingDayCount += 1

            ' The bars sit at the same x positions, 1 and 2, as the label line. Cooling is added
            ' first, so index 0 is cooling and index 1 is heating below.
            series.Add(1, CoolingDayCount, strLegendCooling)
            series.Add(2, HeatingDayCount, strLegendHeating)

            ' Per-point colors and mark text show each day count on its own bar.
            CType(series(0), SeriesPoint).Color = Me.CoolingColor
            CType(series(0), SeriesPoint).Label = CoolingDayCount.ToString
            CType(series(1), SeriesPoint).Color = Me.HeatingColor
            CType(series(1), SeriesPoint).Label = HeatingDayCount.ToString

            ' Only the maximum is fixed, at the larger count, with twice the mark arrow length
            ' added to leave space for the count marks above the bars.
            GraphArea.Axes.Left.AutomaticMaximum = False
            GraphArea.Axes.Left.Maximum = GraphArea.Axes.Left.MaxYValue
            GraphArea.Axes.Left.MaximumOffset = series.Marks.ArrowLength * 2
        End Sub


    End Class
End Namespace
