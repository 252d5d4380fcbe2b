' Plots, for electricity and each enabled fuel, a line of cumulative cost over years 1 to 15, so
' the sources can be compared by where their lines cross. DrawGraph reads the graph type from the
' chart's Tag and takes titles and legend names from the first eight resource items. It fixes the
' bottom axis and derives one yearly amount per energy source. DrawAddLine turns that amount into
' a yearly cost and adds fifteen running totals as a new series. The left axis is fixed only after
' every series exists, so its maximum reflects the largest plotted total.
Imports Steema.TeeChart.Styles
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Manager
Imports Midarel.SSS.Entity
Imports Steema.TeeChart.Drawing
Imports VALRIVIA.Framework.Globalization
Imports Midarel.SSS.Common
Imports Midarel.SSS.Entity.CalculationGroup
Imports VALRIVIA.Framework.Util
Imports Midarel.SSS.Entity.SettingGroup
Imports Steema.TeeChart

Namespace UI.Forms.Control.TeeChart
    Public Class InitialCostPulsFifteenYearGraph
        Inherits AbstractGraph
        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity, ByVal city As CityInformationEntity, ByVal standard As StandardEntity, ByVal run As EquipmentSelectionConditionsEntity, ByVal water As WaterTemperatureCollection, ByVal unit As EquipmentInformationEntity, ByVal calc As CalculationManager, ByVal unitSetting As UnitSettingEntity, ByVal displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, run, water, unit, calc, unitSetting, displayItems)

        End Sub

        Public Sub New(ByVal area As Steema.TeeChart.TChart, ByVal name As String, ByVal setting As SettingEntity, ByVal country As CountryInformationEntity, ByVal city As CityInformationEntity, ByVal standard As StandardEntity, ByVal water As WaterTemperatureCollection, ByVal project As ProjectFileEntity, ByVal calc As CalculationManager, ByVal displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, water, project, calc, displayItems)
        End Sub

        Public Overrides Sub DrawGraph()
            ' A Tag that is not a GraphShowSettings value, including Nothing, leaves the
            ' heating-only bill in effect.
            Dim graphType As GraphShowSettings = GraphShowSettings.OnlyHeating
            If TypeOf GraphArea.Tag Is GraphShowSettings Then
                graphType = CType(GraphArea.Tag, GraphShowSettings)
            End If
            Const FivetyTen As Integer = 1

            Dim strTitleHorizon As String = DisplayItems.Items(0).Content.ToString
            Dim strTitleVertical As String = DisplayItems.Items(1).Content.ToString
            Dim strElectric As String = DisplayItems.Items(2).Content.ToString
            Dim strGas As String = DisplayItems.Items(3).Content.ToString
            Dim strOil As String = DisplayItems.Items(4).Content.ToString
            Dim strWood As String = DisplayItems.Items(5).Content.ToString
            Dim strCoal As String = DisplayItems.Items(6).Content.ToString
            Dim strWoodPellets As String = DisplayItems.Items(7).Content.ToString


            ' The vertical title resource holds a {0} placeholder that receives the currency
            ' setting.
            GraphArea.Axes.Left.Title.Text = String.Format(strTitleVertical, Me.Settings.DisplayAndUnitSetting.CurrencySetting)
            GraphArea.Axes.Bottom.Title.Text = String.Format(strTitleHorizon)

            GraphArea.Axes.Left.Labels.Style = AxisLabelStyle.Auto
            GraphArea.Axes.Bottom.Labels.Style = AxisLabelStyle.Auto
            With GraphArea.Axes.Bottom
                .Automatic = False
                ' The bottom axis is pinned to the fifteen year points, stepping by FivetyTen with
                ' whole-number labels, so it does not rescale to the data.
                .SetMinMax(FivetyTen, 15)
                .MaximumOffset = 10
                .MinimumOffset = 10
                CType(.MinorTicks, ChartPen).Visible = False
                .Labels.ValueFormat = "#0"
                .Increment = FivetyTen
            End With
            'Pointerが用意されている分類は左に寄ってしまうため、Lineにて作成(Valueと向きと値は同じ

            Dim calculationLog As CalculateLogCollection = Me.Calculation.GetCalculateLogCollection

            ' Heat demand shared by every non-electric line: the summed hourly loads, normal plus
            ' night setback, converted from kilowatts into the user's ability unit.
            Dim abilitySum As Double = UnitCalculate.AbilityCalculate(calculationLog.BLHoursSum + calculationLog.BLHoursNightSetBackSum, AbilitySetting.KiloWatt, Me.Settings.DisplayAndUnitSetting.GetAbilityUnitSetting)

            Dim value As Double = 0.0F

            ' Electricity uses the bill the calculation manager already computed, either heating
            ' only or heating plus cooling; any other graph type leaves it at zero.
            Select Case graphType
                Case GraphShowSettings.OnlyHeating
                    value = Me.Calculation.GetHeatingElectricityBill
                Case GraphShowSettings.WithCooling
                    value = Me.Calculation.GetElectricityBill
            End Select

            ' The electricity line is always drawn; each other fuel appears only when its UseCheck
            ' is set.
            Me.DrawAddLine(strElectric, value, Me.Settings.OtherFuelSetting.Electricity)
            If Me.Settings.OtherFuelSetting.Gas.UseCheck Then DrawAddLine(strGas, abilitySum, Me.Settings.OtherFuelSetting.Gas)
            If Me.Settings.OtherFuelSetting.Oil.UseCheck Then DrawAddLine(strOil, abilitySum, Me.Settings.OtherFuelSetting.Oil)
            If Me.Settings.OtherFuelSetting.Wood.UseCheck Then DrawAddLine(strWood, abilitySum, Me.Settings.OtherFuelSetting.Wood)
            If Me.Settings.OtherFuelSetting.Coal.UseCheck Then DrawAddLine(strCoal, abilitySum, Me.Settings.OtherFuelSetting.Coal)
            If Me.Settings.OtherFuelSetting.WoodPellets.UseCheck Then DrawAddLine(strWoodPellets, abilitySum, Me.Settings.OtherFuelSetting.WoodPellets)

            GraphArea.Axes.Left.Automatic = False
            ' The maximum is read from the data already added, so these lines must stay after the
            ' DrawAddLine calls; the offset grows with chart height, e.g. a height of 420 gives 5
            ' + 4 = 9.
            GraphArea.Axes.Left.Maximum = GraphArea.Axes.Left.MaxYValue
            GraphArea.Axes.Left.MaximumOffset = 5 + Convert.ToInt32(GraphArea.Height / 100.0)
            GraphArea.Axes.Left.Minimum = 0.0F
        End Sub

        ''' <summary>
        ''' Adds one circle-marked line for a single energy source, with one cumulative cost point
        ''' per year.
        ''' </summary>
        Private Sub DrawAddLine(ByVal setTitle As String, ByVal calcurateValue As Double, ByVal fuelCost As EnergyTemplateEntity)
            Dim SeriesElectric As Line = New Line(GraphArea.Chart)
            SeriesElectric.Title = setTitle
            With SeriesElectric
                .Pointer.Series = SeriesElectric
                .Pointer.HorizSize = 3
                .Pointer.VertSize = 3
                .Pointer.Style = PointerStyles.Circle
                .Pointer.Visible = True
            End With

            Dim cost As Double = 0.0F

            ' An electricity entry already receives a cost, so it is used as is; other fuels
            ' convert the demand into a yearly fuel cost through their own FuelFeeCalculate.
            If TypeOf fuelCost Is ElectricityEnergyEntity Then
                cost = calcurateValue
            Else
                cost = fuelCost.FuelFeeCalculate(calcurateValue)
            End If

            Dim initialCost As Double = 0.0F

            ' Year 1 carries the one-off initial cost plus that year's running costs, and later
            ' years add only the running costs, so the line rises by a constant step. For example,
            ' initial 1000, maintenance 50, fuel 200 and other 10 give 1260 in year 1, 1520 in
            ' year 2 and 4900 in year 15.
            For i As Integer = 1 To 15
                If i = 1 Then
                    'イニシャルコストの計算( = 初期費用 + 維持費 + 燃料費)
                    initialCost = fuelCost.InitialCost + fuelCost.MaintenanceCost + cost + fuelCost.OtherCostYear
                Else
                    '毎年の計算( = メンテナンス費 + 燃料費)
                    initialCost = initialCost + fuelCost.MaintenanceCost + cost + fuelCost.OtherCostYear
                End If
                ' X is the year number, matching the fixed 1 to 15 range of the bottom axis.
                SeriesElectric.Add(i, initialCost)
            Next

        End Sub

    End Class
End Namespace
