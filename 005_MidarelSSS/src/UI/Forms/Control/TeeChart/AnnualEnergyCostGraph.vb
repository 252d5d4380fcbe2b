' Draws a bar graph that compares annual costs. The first bar is the electricity cost from the
' calculation manager. One more bar is added for each fuel (gas, oil, wood, coal, wood pellets)
' that is enabled in the settings, priced from demand hours taken from the calculation log. A
' transparent line series holds one labelled point per category so the bottom axis shows the
' category names, while two stacked bar series hold the values. The chart Tag chooses between
' heating only and heating with cooling.
Imports VALRIVIA.Framework.Util
Imports VALRIVIA.Framework.Globalization.Localizer
Imports Midarel.SSS.Entity.SettingGroup
Imports Midarel.SSS.Entity.CalculationGroup
Imports Midarel.SSS.Entity.ProjectGroup
Imports Midarel.SSS.Manager
Imports Midarel.SSS.Common

Namespace UI.Forms.Control.TeeChart
    Public Class AnnualEnergyCostGraph
        Inherits AbstractGraph

#Region "コンストラクタ"
        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="area">グラフを表示するエリア</param>
        ''' <param name="name">グラフのタイトル</param>
        ''' <remarks></remarks>
        Public Sub New(area As Steema.TeeChart.TChart, name As String, setting As SettingEntity, country As CountryInformationEntity, city As CityInformationEntity, standard As StandardEntity, run As EquipmentSelectionConditionsEntity, water As WaterTemperatureCollection, unit As EquipmentInformationEntity, calc As CalculationManager, unitSetting As UnitSettingEntity, displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, run, water, unit, calc, unitSetting, displayItems)
        End Sub

        Public Sub New(area As Steema.TeeChart.TChart, name As String, setting As SettingEntity, country As CountryInformationEntity, city As CityInformationEntity, standard As StandardEntity, water As WaterTemperatureCollection, project As ProjectFileEntity, calc As CalculationManager, displayItems As ResourceEntity)
            MyBase.New(area, name, setting, country, city, standard, water, project, calc, displayItems)
        End Sub
#End Region
#Region "グラフ描画"

        Public Overrides Sub DrawGraph()
            Dim envOutput As GraphShowSettings = GraphShowSettings.OnlyHeating
            ' The caller picks the mode through the chart's Tag; a Tag of any other type, or none,
            ' keeps OnlyHeating.
            If TypeOf (GraphArea.Tag) Is GraphShowSettings Then envOutput = DirectCast(GraphArea.Tag, GraphShowSettings)
            '-- リソースから使用する文字の取得
            Dim textHourMonth As String = DisplayItems.Items(0).Content.ToString()
            Dim textAxesCurrency As String = DisplayItems.Items(1).Content.ToString()
            Dim textSeriesCost As String = DisplayItems.Items(2).Content.ToString()
            Dim textSeriesGas As String = DisplayItems.Items(3).Content.ToString()
            Dim textSeriesOil As String = DisplayItems.Items(4).Content.ToString()
            Dim textSeriesWood As String = DisplayItems.Items(5).Content.ToString()
            Dim textSeriesCoal As String = DisplayItems.Items(6).Content.ToString()
            Dim textSeriesWoodPellets As String = DisplayItems.Items(7).Content.ToString()

            ' The currency text is a format string whose {0} receives the currency setting.
            GraphArea.Axes.Left.Title.Text = String.Format(textAxesCurrency, Settings.DisplayAndUnitSetting.CurrencySetting)
            GraphArea.Axes.Bottom.Title.Text = String.Format(textHourMonth)

            '横軸の設定
            With GraphArea.Axes.Bottom
                ' Overrides the base offset and minor ticks and sets an increment of 1, so each
                ' category gets one label.
                .MinimumOffset = 0
                .MinorTicks.Visible = False
                .Increment = 1
            End With

            ' This series stays invisible; it only adds a point at value 0 with a text label for
            ' each category, in the same order the bars are added, so those labels line up with
            ' the bars.
            Dim verticalLine As New Steema.TeeChart.Styles.Line(GraphArea.Chart)
            With verticalLine
                .ShowInLegend = False
                .Color = Color.Transparent
            End With

            Dim seriesBar1 As New Steema.TeeChart.Styles.Bar(GraphArea.Chart)
            Dim seriesBar2 As New Steema.TeeChart.Styles.Bar(GraphArea.Chart)
            '棒１の設定
            seriesBar1.Marks.Callout.Distance = 0
            seriesBar1.Marks.Font.Name = FontName
            ' Stacked mode puts seriesBar2 on top of seriesBar1 at the same index; seriesBar2 only
            ' receives a point in WithCooling mode.
            seriesBar1.MultiBar = Steema.TeeChart.Styles.MultiBars.Stacked
            seriesBar1.ShowInLegend = False

            '棒２の設定
            seriesBar2.Marks.Callout.Distance = 0
            seriesBar2.Marks.Font.Name = FontName
            seriesBar2.MultiBar = Steema.TeeChart.Styles.MultiBars.Stacked
            seriesBar2.ShowInLegend = False

            GraphArea.Axes.Left.Labels.Style = Steema.TeeChart.AxisLabelStyle.[Auto]
            GraphArea.Axes.Bottom.Labels.Style = Steema.TeeChart.AxisLabelStyle.[Auto]
            GraphArea.Legend.Visible = False

            ' Lets each point of the first bar series take its own colour, so the electricity bar
            ' and each fuel bar can differ.
            seriesBar1.ColorEach = True

            '印字する内容の取得
            Dim logItems As CalculateLogCollection = Calculation.GetCalculateLogCollection()

            ' Demand is the log's BLHoursSum plus BLHoursNightSetBackSum, converted from kilowatts
            ' to the display ability unit; every fuel cost below is calculated from this one
            ' figure.
            Dim demandHours As Double = UnitCalculate.AbilityCalculate(logItems.BLHoursSum + logItems.BLHoursNightSetBackSum, AbilitySetting.KiloWatt, Settings.DisplayAndUnitSetting.GetAbilityUnitSetting())

            '有効小数点以下術
            Dim digit As Integer = Settings.DisplayAndUnitSetting.DigitSetting
            Dim formatString As String = String.Empty
            If digit > 0 Then
                ' Builds a format with digit zeros after the point; for digit 2 this gives
                ' "{0:0.00}", so 1234.5 is shown as 1234.50. A digit of zero or less gives
                ' "{0:0}".
                formatString = String.Format("{0}{1}{2}", "{0:0.", String.Empty.PadRight((digit), "0"c), "}")
            Else
                formatString = "{0:0}"
            End If

            ' Category 0 is always electricity, so its bar is point 0 of seriesBar1 in both modes.
            verticalLine.Add(0, textSeriesCost)
            Select Case envOutput
                Case GraphShowSettings.OnlyHeating
                    Dim elecFee As Double = Calculation.GetHeatingElectricityBill()
                    ' Heating only: one bar holding the heating bill, labelled with its own value.
                    seriesBar1.Add(elecFee)
                    seriesBar1(0).Label = String.Format(formatString, elecFee)
                    Exit Select
                Case GraphShowSettings.WithCooling
                    seriesBar1.Add(Calculation.GetHeatingElectricityBill(), Me.HeatingColor)
                    ' With cooling, the mark of the heating part is hidden and the cooling part
                    ' stacked above it is labelled with the total bill, so one number appears over
                    ' the combined bar.
                    seriesBar1.Marks.Items(0).Visible = False
                    seriesBar2.Add(Calculation.GetCoolingElectricityBill(), Me.CoolingColor)
                    seriesBar2(0).Label = String.Format(formatString, Calculation.GetElectricityBill())
                    Exit Select
            End Select


            Dim otherFuelExpense As Double

            ' Each enabled fuel adds a category label and a bar at the next index; the cost is
            ' rounded to digit places and formatted with the same pattern, and the label goes on
            ' the last point just added. The order of these blocks sets the left-to-right order of
            ' the fuel bars.
            If Settings.OtherFuelSetting.Gas.UseCheck Then
                otherFuelExpense = NumberUtils.RoundHarf(Settings.OtherFuelSetting.Gas.FuelFeeCalculate(demandHours), digit)
                verticalLine.Add(0, textSeriesGas)
                seriesBar1.Add(otherFuelExpense)
                seriesBar1(seriesBar1.Count - 1).Label = String.Format(formatString, otherFuelExpense)
            End If
            If Settings.OtherFuelSetting.Oil.UseCheck Then
                otherFuelExpense = NumberUtils.RoundHarf(Settings.OtherFuelSetting.Oil.FuelFeeCalculate(demandHours), digit)
                verticalLine.Add(0, textSeriesOil)
                seriesBar1.Add(otherFuelExpense)
                seriesBar1(seriesBar1.Count - 1).Label = String.Format(formatString, otherFuelExpense)
            End If

            If Settings.OtherFuelSetting.Wood.UseCheck Then
                otherFuelExpense = NumberUtils.RoundHarf(Settings.OtherFuelSetting.Wood.FuelFeeCalculate(demandHours), digit)
                verticalLine.Add(0, textSeriesWood)
                seriesBar1.Add(otherFuelExpense)
                seriesBar1(seriesBar1.Count - 1).Label = String.Format(formatString, otherFuelExpense)
            End If
            If Settings.OtherFuelSetting.Coal.UseCheck Then
                otherFuelExpense = NumberUtils.RoundHarf(Settings.OtherFuelSetting.Coal.FuelFeeCalculate(demandHours), digit)
                verticalLine.Add(0, textSeriesCoal)
                seriesBar1.Add(otherFuelExpense)
                seriesBar1(seriesBar1.Count - 1).Label = String.Format(formatString, otherFuelExpense)
            End If
            If Settings.OtherFuelSetting.WoodPellets.UseCheck Then
                otherFuelExpense = NumberUtils.RoundHarf(Settings.OtherFuelSetting.WoodPellets.FuelFeeCalculate(demandHours), digit)
                verticalLine.Add(0, textSeriesWoodPellets)
                seriesBar1.Add(otherFuelExpense)
                seriesBar1(seriesBar1.Count - 1).Label = String.Format(formatString, otherFuelExpense)
            End If

            '必要な物が設定出来たら、最大の自動計算を止めて再度設定するという大技。
            GraphArea.Axes.Left.AutomaticMaximum = False
            ' After all points exist, the maximum is fixed at the largest value and an offset of
            ' twice the mark arrow length is added at the top, so the value marks above the
            ' tallest bar have room.
            GraphArea.Axes.Left.Maximum = GraphArea.Axes.Left.MaxYValue
            GraphArea.Axes.Left.MaximumOffset = seriesBar1.Marks.ArrowLength * 2

        End Sub

#End Region
    End Class
End Namespace
