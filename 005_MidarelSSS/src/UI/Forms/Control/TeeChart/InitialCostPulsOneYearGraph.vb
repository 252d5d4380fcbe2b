' Draws one stacked bar per energy source, splitting its first-year cost into the one-off initial
' cost and one year of running cost. Electricity is always shown, and gas, oil, wood, coal and
' wood pellets follow only when their UseCheck is set. Three series are filled in lockstep: a
' hidden line that carries only the category names, an initial-cost bar, and a running-cost bar
' stacked on top of it. Each enabled fuel adds one point to every series in the same order, so one
' index describes the same source across all three. The left axis is fixed from the data once all
' points are added.
Imports Steema.TeeChart.Styles
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Manager
Imports Midarel.SSS.Entity
Imports Steema.TeeChart.Drawing
Imports System.Drawing
Imports VALRIVIA.Framework.Globalization
Imports Midarel.SSS.Common
Imports Midarel.SSS.Entity.CalculationGroup
Imports VALRIVIA.Framework.Util
Imports Midarel.SSS.Entity.SettingGroup

Namespace UI.Forms.Control.TeeChart
    Public Class InitialCostPulsOneYearGraph
        Inherits AbstractGraph

        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity, ByVal city As CityInformationEntity, ByVal standard As StandardEntity, ByVal run As EquipmentSelectionConditionsEntity, ByVal water As WaterTemperatureCollection, ByVal unit As EquipmentInformationEntity, ByVal calc As CalculationManager, ByVal unitSetting As UnitSettingEntity, ByVal displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, run, water, unit, calc, unitSetting, displayItems)
        End Sub

        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity, ByVal city As CityInformationEntity, ByVal standard As StandardEntity, ByVal water As WaterTemperatureCollection, ByVal project As ProjectFileEntity, ByVal calc As CalculationManager, ByVal displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, water, project, calc, displayItems)
        End Sub

        Public Overrides Sub DrawGraph()
            ' A Tag that is not a GraphShowSettings value falls back to the heating-only
            ' electricity bill.
            Dim graphType As GraphShowSettings = GraphShowSettings.OnlyHeating
            If TypeOf GraphArea.Tag Is GraphShowSettings Then
                graphType = CType(GraphArea.Tag, GraphShowSettings)
            End If

            Dim strTitleHorizon As String = DisplayItems.Items(0).Content.ToString
            Dim strTitleVertical As String = DisplayItems.Items(1).Content.ToString
            Dim strElectric As String = DisplayItems.Items(2).Content.ToString
            Dim strGas As String = DisplayItems.Items(3).Content.ToString
            Dim strOil As String = DisplayItems.Items(4).Content.ToString
            Dim strWood As String = DisplayItems.Items(5).Content.ToString
            Dim strCoal As String = DisplayItems.Items(6).Content.ToString
            Dim strWoodPellets As String = DisplayItems.Items(7).Content.ToString
            ' Ten resource items are read: the axis titles, six source names, then the legend
            ' entries for the two stacked parts.
            Dim strInitialCost As String = DisplayItems.Items(8).Content.ToString
            Dim strFuelCost As String = DisplayItems.Items(9).Content.ToString

            GraphArea.Axes.Left.Title.Text = String.Format(strTitleVertical, Me.Settings.DisplayAndUnitSetting.CurrencySetting)
            GraphArea.Axes.Bottom.Title.Text = String.Format(strTitleHorizon)

            ' This series is zero-valued, transparent and left out of the legend; its points exist
            ' only to give each bar position its source name as a text label.
            Dim seriesInitial As Line = New Line(GraphArea.Chart)
            With seriesInitial
                .ShowInLegend = False
                .Color = Color.Transparent
            End With
            Dim seriesInitialing As Bar = New Bar(GraphArea.Chart)
            With seriesInitialing
                .Marks.Callout.Distance = 0
                CType(.Marks, Steema.TeeChart.Styles.Marks).Visible = False
                ' Stacked mode places the running-cost bar on top of the initial-cost bar, so the
                ' bar top is their sum; for example, initial 3000 and running 500 reach 3500.
                CType(seriesInitialing, CustomBar).MultiBar = MultiBars.Stacked
                .Title = strInitialCost
                .Color = Color.LightSkyBlue
            End With
            Dim seriesRunning As Bar = New Bar(GraphArea.Chart)
            With seriesRunning
                .Marks.Callout.Distance = 0
                CType(.Marks, Steema.TeeChart.Styles.Marks).Visible = False
                CType(seriesRunning, CustomBar).MultiBar = MultiBars.Stacked
                .Title = strFuelCost
                .Color = Color.Violet
            End With

            GraphArea.Axes.Left.Labels.Style = Steema.TeeChart.AxisLabelStyle.Auto
            GraphArea.Axes.Bottom.Labels.Style = Steema.TeeChart.AxisLabelStyle.Auto
            ' With ColorEach off, each part keeps one color for every source, so the bars match
            ' their legend entries.
            seriesInitialing.ColorEach = False
            seriesRunning.ColorEach = False

            CType(GraphArea.Axes.Bottom.MinorTicks, ChartPen).Visible = False

            Dim calculationLog As CalculateLogCollection = Me.Calculation.GetCalculateLogCollection

            ' Heat demand used for every non-electric source: the summed hourly loads, normal plus
            ' night setback, converted from kilowatts into the user's ability unit.
            Dim abilitySum As Double = UnitCalculate.AbilityCalculate(calculationLog.BLHoursSum + calculationLog.BLHoursNightSetBackSum, AbilitySetting.KiloWatt, Me.Settings.DisplayAndUnitSetting.GetAbilityUnitSetting)

            ' DigitSetting gives the number of decimal places used when the non-electric fuel
            ' costs are rounded through RoundHarf.
            Dim format As Integer = Settings.DisplayAndUnitSetting.DigitSetting
            Dim formatString As String = String.Empty
            If format > 0 Then
                formatString = String.Format("{0}{1}{2}", "{0:0.", String.Empty.PadRight(format, "0"c), "}")
            End If


            ' Electricity comes first. Its running cost is the bill the calculation manager
            ' computed, heating only or with cooling, and it is added without that rounding.
            seriesInitial.Add(0.0F, strElectric)
            seriesInitialing.Add(Me.Settings.OtherFuelSetting.Electricity.InitialCost)
            Select Case graphType
                Case GraphShowSettings.OnlyHeating
                    seriesRunning.Add(Me.Calculation.GetHeatingElectricityBill)
                Case GraphShowSettings.WithCooling
                    seriesRunning.Add(Me.Calculation.GetElectricityBill)
            End Select

            ' Each fuel block adds a label, the fuel's initial cost, and a fuel cost computed from
            ' the shared demand, giving one point per series.
            If Me.Settings.OtherFuelSetting.Gas.UseCheck Then
                seriesInitial.Add(0.0F, strGas)
                seriesInitialing.Add(Me.Settings.OtherFuelSetting.Gas.InitialCost)
                seriesRunning.Add(NumberUtils.RoundHarf(Me.Settings.OtherFuelSetting.Gas.FuelFeeCalculate(abilitySum), format))
            End If

            If Me.Settings.OtherFuelSetting.Oil.UseCheck Then
                seriesInitial.Add(0.0F, strOil)
                seriesInitialing.Add(Me.Settings.OtherFuelSetting.Oil.InitialCost)
                seriesRunning.Add(NumberUtils.RoundHarf(Me.Settings.OtherFuelSetting.Oil.FuelFeeCalculate(abilitySum), format))
            End If

            If Me.Settings.OtherFuelSetting.Wood.UseCheck Then
                seriesInitial.Add(0.0F, strWood)
                seriesInitialing.Add(Me.Settings.OtherFuelSetting.Wood.InitialCost)
                seriesRunning.Add(NumberUtils.RoundHarf(Me.Settings.OtherFuelSetting.Wood.FuelFeeCalculate(abilitySum), format))
            End If

            If Me.Settings.OtherFuelSetting.Coal.UseCheck Then
                seriesInitial.Add(0.0F, strCoal)
                seriesInitialing.Add(Me.Settings.OtherFuelSetting.Coal.InitialCost)
                seriesRunning.Add(NumberUtils.RoundHarf(Me.Settings.OtherFuelSetting.Coal.FuelFeeCalculate(abilitySum), format))
            End If

            If Me.Settings.OtherFuelSetting.WoodPellets.UseCheck Then
                seriesInitial.Add(0.0F, strWoodPellets)
                seriesInitialing.Add(Me.Settings.OtherFuelSetting.WoodPellets.InitialCost)
                seriesRunning.Add(NumberUtils.RoundHarf(Me.Settings.OtherFuelSetting.WoodPellets.FuelFeeCalculate(abilitySum), format))
            End If

            ' The maximum comes from the plotted values, so this must follow all Add calls; the
            ' offset grows with chart height, e.g. a height of 380 gives 1 + 4 = 5.
            GraphArea.Axes.Left.Automatic = False
            GraphArea.Axes.Left.Minimum = 0.0F
            GraphArea.Axes.Left.Maximum = GraphArea.Axes.Left.MaxYValue
            GraphArea.Axes.Left.MaximumOffset = 1 + Convert.ToInt32(GraphArea.Height / 100.0)
        End Sub
    End Class
End Namespace
