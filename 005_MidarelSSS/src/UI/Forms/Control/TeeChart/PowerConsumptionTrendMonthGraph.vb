' Draws twelve monthly bars of power consumption taken from the calculation manager's per-month
' results. Unless the all-year option is set, a month gets its calculated value only when it falls
' inside one of the heating periods or, with cooling enabled, the cooling period; otherwise it
' gets zero. Without a calculation manager, the titles and empty series are set up and drawing
' stops there.
Imports Steema.TeeChart.Styles
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Manager
Imports Midarel.SSS.Entity
Imports VALRIVIA.Framework.Globalization
Imports Midarel.SSS.Entity.SettingGroup
Imports Steema.TeeChart.Drawing
Imports Midarel.SSS.Entity.CalculationGroup

Namespace UI.Forms.Control.TeeChart
    Public Class PowerConsumptionTrendMonthGraph
        Inherits AbstractGraph
        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity, ByVal city As CityInformationEntity, ByVal standard As StandardEntity, ByVal run As EquipmentSelectionConditionsEntity, ByVal water As WaterTemperatureCollection, ByVal unit As EquipmentInformationEntity, ByVal calc As CalculationManager, ByVal unitSetting As UnitSettingEntity, ByVal displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, run, water, unit, calc, unitSetting, displayItems)

        End Sub

        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity, ByVal city As CityInformationEntity, ByVal standard As StandardEntity, ByVal water As WaterTemperatureCollection, ByVal project As ProjectFileEntity, ByVal calc As CalculationManager, ByVal displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, water, project, calc, displayItems)
        End Sub

        Public Overrides Sub DrawGraph()
            Dim strTitleHorizon As String = DisplayItems.Items(0).Content.ToString
            Dim strTitleVertical As String = DisplayItems.Items(1).Content.ToString

            GraphArea.Legend.Visible = False
            ' The vertical title receives the unit text for the calorie display setting through
            ' its {0} placeholder.
            GraphArea.Axes.Left.Title.Text = String.Format(strTitleVertical, Me.Settings.DisplayAndUnitSetting.GetUnitText(OtherDisplaySettings.Calorie))
            GraphArea.Axes.Bottom.Title.Text = String.Format(strTitleHorizon)
            Dim labelDot As Steema.TeeChart.Styles.Line = New Steema.TeeChart.Styles.Line(GraphArea.Chart)
            labelDot.ShowInLegend = False

            Dim series As Steema.TeeChart.Styles.Bar = New Bar(GraphArea.Chart)
            series.ShowInLegend = False
            series.Marks.Visible = False
            ' Returning here skips the data and the fixed left axis, leaving an empty chart.
            If Calculation Is Nothing Then Return

            With GraphArea.Axes.Bottom
                CType(.MinorTicks, ChartPen).Visible = False

                .Labels.ValueFormat = "#0"
                .Increment = 1.0F
                ' With the all-year option, every month shows its calculated value regardless of
                ' the run periods.
                If RunInformation.UseAllYearCheck Then
                    For month As Integer = 1 To 12
                        series.Add(month, Calculation.GetResultMonth(month).YearPowerConsumption)
                    Next
                Else
                    For month As Integer = 1 To 12
                        ' Each period is an inclusive range of month numbers, e.g. start month 4
                        ' and end month 9 select months 4 to 9; the cooling range counts only when
                        ' cooling is in use.
                        If (RunInformation.HeatingRunTimeStart.Month <= month AndAlso RunInformation.HeatingRunTimeEnd.Month >= month) OrElse
                           (RunInformation.HeatingRunTimeStart2.Month <= month AndAlso RunInformation.HeatingRunTimeEnd2.Month >= month) OrElse
                           (RunInformation.UseCoolingCheck = True AndAlso RunInformation.CoolingRunTimeStart.Month <= month AndAlso RunInformation.CoolingRunTimeEnd.Month >= month) Then
                            series.Add(month, Calculation.GetResultMonth(month).YearPowerConsumption)
                        Else
                            ' Months outside every period are still added as zero, so the bottom
                            ' axis keeps all twelve positions.
                            series.Add(month, 0.0F)
                        End If
                    Next month
                End If

            End With


            ' This is set after the bars are added, so the maximum is the largest monthly value;
            ' the offset grows with chart height as in the other graphs, e.g. a height of 250
            ' gives 1 + 2 = 3.
            GraphArea.Axes.Left.Automatic = False
            GraphArea.Axes.Left.Minimum = 0.0F
            GraphArea.Axes.Left.Maximum = GraphArea.Axes.Left.MaxYValue
            GraphArea.Axes.Left.MaximumOffset = 1 + Convert.ToInt32(GraphArea.Height / 100.0)


        End Sub
    End Class
End Namespace
