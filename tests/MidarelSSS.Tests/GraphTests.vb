Imports System.Windows.Forms
Imports GrapeCity.Win.ElTabelleSheet
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports VALRIVIA.Framework.Util
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Manager

''' <summary>
''' Tests in the same xUnit collection run one after another, so these window tests never run side
''' by side with the other test classes in the forms collection.
''' </summary>
<Collection("forms")>
Public Class GraphTests

    ''' <summary>
    ''' A London project with an 8 kW unit that heats every hour of its heating periods (and cools
    ''' every hour of July and August when asked), gas priced as the other fuel, opened in the Graph
    ''' window as SelectionDevice's File › Graph opens it.
    ''' </summary>
    Private Shared Function Open(cooling As Boolean, Optional history As ProjectListEntity = Nothing) As Graph
        ' The window gets its country, city, standard, run conditions, units and settings before
        ' Show, because the first graph is drawn when the window opens.
        Dim g As Graph = TestForms.Prepare(Of Graph)()
        g.CountryInformation = g.CountryInformationCollection.GetCountryInformation("UK")
        g.CityInformation = g.CountryInformation.GetCityInformation("London")
        ' The base standard comes from the standard file named by the Standard application
        ' setting.
        g.Standard = CType(New StandardManager(AppUtils.GetAppSetting("Standard")).Read(), Entity.CalculationGroup.StandardCollection).GetBaseStandard()
        ' Auto curve is off and the outdoor range is -10 to 40; cooling is enabled only when the
        ' caller asks for it.
        Dim run As New EquipmentSelectionConditionsEntity() With {.RequiredCapacity = 8, .UseAutoCurveCheck = False, .UseCoolingCheck = cooling, .OutdoorTemperatureMin = -10, .OutdoorTemperatureMax = 40}
        ' Seven days of 24 hours give 168 run entries per list, so every hour of the week runs;
        ' the cooling list stays empty without cooling.
        For d As Integer = 0 To 6
            For h As Integer = 0 To 23
                run.HeatingRunTimeList.Add(New RunInformationEntity(CType(d, DayOfWeek), h) With {.Run = RunTypes.Run})
                If cooling Then run.CoolingRunTimeList.Add(New RunInformationEntity(CType(d, DayOfWeek), h) With {.Run = RunTypes.Run})
            Next
        Next
        g.RunInformation = run
        Dim units As New UnitManager(g.CultureEntity.Name)
        units.Read()
        ' Index 1 takes the second hydro unit and the second outdoor unit of the unit list that
        ' was read.
        g.UnitCost = New EquipmentInformationEntity() With {.HydroUnit = units.UnitList.HydroUnits(1), .OutdoorUnit = units.UnitList.OutdoorUnits(1)}
        g.WaterTemperature = New Entity.CalculationGroup.WaterTemperatureCollection()
        g.WaterTemperatureNightSetBack = New Entity.CalculationGroup.WaterTemperatureCollection()
        g.UnitSetting = New UnitSettingEntity()
        ' A given history replaces the display setting, so choices saved in it reach the window;
        ' otherwise the window keeps its own setting.
        g.DisplaySetting = If(history, g.DisplaySetting)
        With g.Settings.ElectricityExpenseSetting.RateChargeTypeSetting
            .AccountType = AccountTypes.Uniform
            .UniformAccount = 0.2
        End With
        ' Gas is the only other fuel switched on here; the electricity CO2 factor of 0.5 is the
        ' one the CO2 graph test multiplies the power consumption by.
        With g.Settings.OtherFuelSetting
            .Gas.UseCheck = True
            .Gas.Efficiency = 0.9
            .Gas.Price = 0.05
            .Gas.Co2Emission = 0.2
            .Gas.InitialCost = 3000
            .Electricity.Co2Emission = 0.5
        End With
        ' a message box (a graph that failed) is closed after a while, so the test fails instead of waiting
        Dim watch As New Timer() With {.Interval = 1000, .Enabled = True}
        ' Every modal form open at a tick is closed, not only message boxes, and the timer is
        ' disposed together with the window.
        AddHandler watch.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
        AddHandler g.Disposed, Sub() watch.Dispose()
        g.Show()
        Return g
    End Function

    ''' <summary>Selects a graph in the window's combo, as the user does.</summary>
    Private Shared Function Draw(g As Graph, type As GraphTypes) As TChart
        ' Setting SelectedValue to the graph type's number triggers the same drawing as a user's
        ' choice; the chart control is reused, so the returned TChart holds whichever graph was
        ' drawn last.
        TestForms.Member(Of ToolStripComboBox)(g, "tlscboGraphSelect").ComboBox.SelectedValue = CInt(type)
        Return TestForms.Member(Of TChart)(g, "tctMain")
    End Function

    Private Shared Function Ys(s As Series) As Double()
        ' The Y values are copied into an array so that a whole series can be compared with
        ' Assert.Equal.
        Return Enumerable.Range(0, s.Count).Select(Function(i) s.YValues(i)).ToArray()
    End Function

    <Fact>
    Public Sub TemperatureAndOperationGraphsDrawFromTheProject()
        Using g As Graph = Open(False)
            Dim calc As CalculationManager = TestForms.Member(Of CalculationManager)(g, "_calculation")
            Dim temps = g.CityInformation.Temperature
            ' the first graph is drawn on opening
            Dim chart As TChart = TestForms.Member(Of TChart)(g, "tctMain")
            ' Series 0 holds the city's hourly temperatures in their stored order.
            Assert.Equal(temps.Select(Function(t) t.Temperature), Ys(chart.Series(0)))

            chart = Draw(g, GraphTypes.AnnualTemperatureVariationTrend)
            ' Without cooling, only the two heating series are shown in the legend.
            Assert.Equal({"Heating", "Heating thermo-off"}, chart.Series.Cast(Of Series)().Where(Function(s) s.ShowInLegend).Select(Function(s) s.Title))

            chart = Draw(g, GraphTypes.OperationDays)
            ' Month times 100 plus day gives one key per date, for example 1203 for 3 December, so
            ' Distinct counts the days from January to March and from October to December.
            Dim heatingDays = temps.Where(Function(t) t.Month <= 3 OrElse t.Month >= 10).Select(Function(t) t.Month * 100 + t.Day).Distinct().Count()
            ' The second series holds 0 in its first point and the heating day count in its
            ' second.
            Assert.Equal({0.0, heatingDays}, Ys(chart.Series(1)))

            ' the selection window disposing its own managers leaves the graph's bounds alone
            Dim min As Integer = calc.MinTemperature
            Call New CalculationManager(g.RunInformation.HeatingRunTimeStart.Year, Nothing, temps, Nothing, Nothing, g.RunInformation, Nothing, Nothing, Nothing, Nothing, g.Settings).Dispose()
            Assert.Equal(min, calc.MinTemperature)
            chart = Draw(g, GraphTypes.CapacityTrend)
            ' Each heating detail's BL is divided by 1000 to give its capacity trend point.
            Assert.Equal(calc.GetHeatingDetailInformationListAll().Select(Function(i) i.BL / 1000), Ys(chart.Series(0)))

            chart = Draw(g, GraphTypes.AutoCurveSetting)
            ' The auto curve series holds five water temperatures, from 40 down to 20 in steps of
            ' 5.
            Assert.Equal({40.0, 35, 30, 25, 20}, Ys(chart.Series(0)))

            chart = Draw(g, GraphTypes.AnnualTemperatureCondition)
            ' Each of the 8760 hours of the year falls into exactly one temperature bar.
            Assert.Equal(8760, Ys(chart.Series(0)).Sum())
        End Using
    End Sub

    <Fact>
    Public Sub EnergyCostAndCo2GraphsDrawFromTheCalculation()
        Using g As Graph = Open(False)
            Dim calc As CalculationManager = TestForms.Member(Of CalculationManager)(g, "_calculation")
            Dim log = calc.GetCalculateLogCollection()
            ' The heat demand used for gas is the BL hours sum plus its night setback sum.
            Dim demand As Double = log.BLHoursSum + log.BLHoursNightSetBackSum
            Dim gas = g.Settings.OtherFuelSetting.Gas
            Dim bill As Double = calc.GetHeatingElectricityBill()
            ' The gas fee is rounded to the display digit setting, as the cost bar shows it.
            Dim gasFee As Double = NumberUtils.RoundHarf(gas.FuelFeeCalculate(demand), g.Settings.DisplayAndUnitSetting.DigitSetting)
            Assert.True(bill > 0)

            Dim chart As TChart = Draw(g, GraphTypes.AnnualEnergyCost)
            ' The second series holds the heat pump bill first, then the gas fee.
            Assert.Equal({bill, gasFee}, Ys(chart.Series(1)))

            chart = Draw(g, GraphTypes.Co2EmissionsPerYear)
            Dim heatLog = calc.GetHeatingLogCollection()
            ' Heat pump CO2 is 0.5 times the power consumption hours, and gas CO2 comes from the
            ' heat demand; Math.Round rounds halves to even.
            Assert.Equal({Math.Round(0.5 * (heatLog.PCHoursSum + heatLog.PCHoursNightSetBackSum)), Math.Round(gas.Co2EmissionCalculate(heatLog.BLHoursSum + heatLog.BLHoursNightSetBackSum))}, Ys(chart.Series(1)))

            chart = Draw(g, GraphTypes.PowerConsumptionTrendMonth)
            ' The twelve monthly values sum to the yearly consumption within 6 decimal places;
            ' index 5 is June, which lies outside the heating months counted above.
            Assert.Equal(calc.GetResultAll().YearPowerConsumption, Ys(chart.Series(1)).Sum(), 6)
            Assert.Equal(0, chart.Series(1).YValues(5))
            ' Week and month points are indexed from 0, so week 2 sits at index 1 and week 50 at
            ' index 49.
            Assert.Equal(calc.GetResultWeek(2).YearPowerConsumption, Draw(g, GraphTypes.PowerConsumptionTrendWeek).Series(1).YValues(1))

            chart = Draw(g, GraphTypes.EnergyCostTrendMonth)
            Assert.Equal(Enumerable.Range(1, 12).Select(Function(m) calc.GetElectricityBillMonth(m)).Sum(), Ys(chart.Series(1)).Sum(), 6)
            Assert.Equal(calc.GetElectricityBillWeek(50), Draw(g, GraphTypes.EnergyCostTrendWeek).Series(1).YValues(49))

            chart = Draw(g, GraphTypes.InitialCostPulsOneYear)
            ' The heat pump adds no initial cost and gas adds its 3000, while the first-year bill
            ' stacks on the heat pump bar.
            Assert.Equal({0.0, 3000}, Ys(chart.Series(1)))
            Assert.Equal(bill, chart.Series(2).YValues(0))

            chart = Draw(g, GraphTypes.InitialCostPulsFifteenYear)
            Assert.Equal({"Heat pump", "Gas"}, chart.Series.Cast(Of Series)().Select(Function(s) s.Title))
            ' At 15 years, index 14, the heat pump line is 15 bills and the gas line is 3000 plus
            ' 15 unrounded gas fees.
            Assert.Equal(15 * bill, chart.Series(0).YValues(14), 6)
            Assert.Equal(3000 + 15 * gas.FuelFeeCalculate(demand), chart.Series(1).YValues(14), 6)
        End Using
    End Sub

    <Fact>
    Public Sub CoolingIsShownOnRequestAndTheChoiceIsKeptInTheHistory()
        Dim history As New ProjectListEntity()
        Using g As Graph = Open(True, history)
            Dim calc As CalculationManager = TestForms.Member(Of CalculationManager)(g, "_calculation")
            Dim button = TestForms.Member(Of ToolStripButton)(g, "ShowCoolingToolStripButton")
            ' The cooling button stays hidden until a graph that can show cooling is drawn.
            Assert.False(button.Visible)
            Dim chart As TChart = Draw(g, GraphTypes.AnnualEnergyCost)
            Assert.True(button.Visible)
            ' The cooling series stays empty until the button is clicked.
            Assert.Equal(0, chart.Series(2).Count)
            button.PerformClick()
            ' shown: heating and cooling stacked, the cooling bar labelled with the whole bill
            Assert.Equal(calc.GetCoolingElectricityBill(), chart.Series(2).YValues(0))
            Assert.Equal(String.Format("{0:0.0}", calc.GetElectricityBill()), chart.Series(2)(0).Label)
            ' With cooling shown, the one-year initial cost graph stacks the whole bill, heating
            ' plus cooling.
            Assert.Equal(calc.GetElectricityBill(), Draw(g, GraphTypes.InitialCostPulsOneYear).Series(2).YValues(0))
            ' Clicking writes the choice into the history, and the second window opened with the
            ' same history comes up with the button checked.
            Assert.True(history.DisplayCooling)
        End Using
        Using g As Graph = Open(True, history)
            Assert.True(TestForms.Member(Of ToolStripButton)(g, "ShowCoolingToolStripButton").Checked)
        End Using
    End Sub

    <Fact>
    Public Sub TheLegendWindowListsTheSeries()
        Using g As Graph = Open(True)
            Dim legend As GraphLegend = TestForms.Member(Of GraphLegend)(g, "_graphLegend")
            Dim chart As TChart = Draw(g, GraphTypes.AnnualTemperatureVariationTrend)
            Dim sheet As Sheet = TestForms.Member(Of Sheet)(legend, "LegendSheet")
            ' While the legend window is shown, the chart's own legend is hidden, and the legend
            ' button swaps the two back.
            Assert.True(legend.Visible)
            Assert.False(chart.Legend.Visible)
            ' Column 1 lists the series titles, cooling before heating, and column 0 holds each
            ' series' marker as a bitmap.
            Assert.Equal({"Cooling", "Heating", "Cooling thermo-off", "Heating thermo-off"}, Enumerable.Range(0, sheet.MaxRows).Select(Function(r) sheet(1, r).Value))
            Assert.IsType(Of System.Drawing.Bitmap)(sheet(0, 0).Value)
            TestForms.Member(Of ToolStripButton)(g, "LegendToolStripButton").PerformClick()
            Assert.False(legend.Visible)
            Assert.True(chart.Legend.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub EveryGraphTheComboOffersHasAClassAndItsTexts()
        Using g As Graph = Open(False)
            Dim combo As ComboBox = TestForms.Member(Of ToolStripComboBox)(g, "tlscboGraphSelect").ComboBox
            ' The combo offers 14 graphs, and drawing each one sets the chart header to its item's
            ' text; the factory called with an empty title string returns Nothing.
            Assert.Equal(14, combo.Items.Count)
            For Each item As VALRIVIA.Framework.Globalization.Localizer.ResourceItem In combo.Items
                combo.SelectedItem = item
                Assert.Equal(item.Content, TestForms.Member(Of TChart)(g, "tctMain").Header.Text)
            Next
            ' without its texts a graph is not built
            Assert.Null(New UI.Forms.Control.TeeChart.GraphFactory().GetGraphClass(GraphTypes.OperationDays, New TChart(), "", g.Settings, Nothing, Nothing, Nothing, g.RunInformation, Nothing, Nothing, Nothing, Nothing, Nothing))
        End Using
    End Sub

    <Fact>
    Public Sub Co2BarsAreLabelledWhicheverFuelsAreUsed()
        Using g As Graph = Open(False)
            ' With gas off and oil on, the CO2 graph still has two bars, and the second is
            ' labelled with its own value.
            g.Settings.OtherFuelSetting.Gas.UseCheck = False
            g.Settings.OtherFuelSetting.Oil.UseCheck = True
            g.Settings.OtherFuelSetting.Oil.Efficiency = 0.8
            g.Settings.OtherFuelSetting.Oil.Co2Emission = 0.3
            Dim bars As Series = Draw(g, GraphTypes.Co2EmissionsPerYear).Series(1)
            Assert.Equal(2, bars.Count)
            Assert.Equal(bars.YValues(1).ToString(), bars(1).Label)
        End Using
    End Sub

    <Fact>
    Public Sub AGraphThatFailsIsReportedAndTheWindowStaysOpen()
        Using g As Graph = Open(False)
            Draw(g, GraphTypes.OperationDays)
            ' An empty city makes the next graph fail; its message box is closed by the timer, and
            ' the window must still be visible afterwards.
            g.CityInformation = New Entity.CalculationGroup.CityInformationEntity()
            Draw(g, GraphTypes.AnnualTemperatureTrend)
            Assert.True(g.Visible)
        End Using
    End Sub

End Class
